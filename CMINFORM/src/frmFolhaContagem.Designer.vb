<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmFolhaContagem
  Inherits SUControls.SUForm
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub InitializeComponents()
    Me.ObjectIsInitializing = True
    InitializeComponent()
    ObjectIsInitializing = False
  End Sub

  'Descartar substituições do formulário para limpar a lista de componentes.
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

  'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
  'Pode ser modificado usando o Windows Form Designer.  
  'Não o modifique usando o editor de códigos.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFolhaContagem))
    Me.mskcdLocalFisico = New SUControls.SUMask()
    Me.mskcdMaterial = New SUControls.SUMask()
    Me.mskcdClasseReduzido = New SUControls.SUMask()
    Me.sbbButtonBar = New SUControls.SUButtonBar()
    Me.sbbButtonBar_B01 = New SUControls.SUButtonBarButton()
    Me.sbbButtonBar_B02 = New SUControls.SUButtonBarButton()
    Me.Panel3D1 = New SUControls.SUPictureBox()
    Me.Frame3D4 = New SUControls.SUFrame()
    Me.chkBloqueado = New SUControls.SUCheckBox()
    Me.chkDsCompleta = New SUControls.SUCheckBox()
    Me.chkValor = New SUControls.SUCheckBox()
    Me.Frame3D2 = New SUControls.SUFrame()
    Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
    Me.optMaterialNumerico = New SUControls.SUOptionButton()
    Me.Frame3D1 = New SUControls.SUFrame()
    Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton()
    Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton()
    Me.mskcdAlmoxarifado = New SUControls.SUMask()
    Me.mskUnidadeGestora = New SUControls.SUMask()
    Me.lbldaMaterial = New SUControls.SULabel()
    Me.lbldsClassificacao = New SUControls.SULabel()
    Me.lbldsAlmoxarifado = New SUControls.SULabel()
    CType(Me.mskcdLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.sbbButtonBar.SuspendLayout()
    CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel3D1.SuspendLayout()
    Me.Frame3D4.SuspendLayout()
    Me.Frame3D2.SuspendLayout()
    Me.Frame3D1.SuspendLayout()
    CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'mskcdLocalFisico
    '
    Me.mskcdLocalFisico.Alignment = SUControls.SUMaskAlignment.Left
    Me.mskcdLocalFisico.Caption = "Local Físico:"
    Me.mskcdLocalFisico.ConsiderNullAsZero = False
    Me.mskcdLocalFisico.DataType = SUControls.SUMaskDataType.Number
    Me.mskcdLocalFisico.DescriptionLength = 30
    Me.mskcdLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdLocalFisico.HelpButton = True
    Me.mskcdLocalFisico.HelpContextID = 408000009
    Me.mskcdLocalFisico.Location = New System.Drawing.Point(29, 93)
    Me.mskcdLocalFisico.Mask = "#####"
    Me.mskcdLocalFisico.Name = "mskcdLocalFisico"
    Me.mskcdLocalFisico.Scrollbars = SUControls.SUMaskScrollbars.Both
    Me.mskcdLocalFisico.Size = New System.Drawing.Size(470, 19)
    Me.mskcdLocalFisico.TabIndex = 3
    Me.mskcdLocalFisico.Text = ""
    '
    'mskcdMaterial
    '
    Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Left
    Me.mskcdMaterial.Caption = "Material:"
    Me.mskcdMaterial.ConsiderNullAsZero = False
    Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Number
    Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdMaterial.HelpButton = True
    Me.mskcdMaterial.HelpContextID = 408000003
    Me.mskcdMaterial.Location = New System.Drawing.Point(54, 141)
    Me.mskcdMaterial.Mask = "######"
    Me.mskcdMaterial.Name = "mskcdMaterial"
    Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Both
    Me.mskcdMaterial.Size = New System.Drawing.Size(122, 19)
    Me.mskcdMaterial.TabIndex = 5
    Me.mskcdMaterial.Text = ""
    '
    'mskcdClasseReduzido
    '
    Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Left
    Me.mskcdClasseReduzido.Caption = "Classificação:"
    Me.mskcdClasseReduzido.ConsiderNullAsZero = False
    Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Number
    Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdClasseReduzido.HelpButton = True
    Me.mskcdClasseReduzido.HelpContextID = 408000002
    Me.mskcdClasseReduzido.Location = New System.Drawing.Point(26, 117)
    Me.mskcdClasseReduzido.Mask = "#######"
    Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
    Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Both
    Me.mskcdClasseReduzido.Size = New System.Drawing.Size(160, 19)
    Me.mskcdClasseReduzido.TabIndex = 4
    Me.mskcdClasseReduzido.Text = ""
    '
    'frmFolhaContagem
    '
    Me.CancelButton = CType(Me.sbbButtonBar, System.Windows.Forms.IButtonControl)
    '
    'sbbButtonBar
    '
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
    Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
    Me.sbbButtonBar.CausesValidation = False
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(506, 39)
    Me.sbbButtonBar.TabIndex = 0
    '
    'sbbButtonBar_B01
    '
    Me.sbbButtonBar_B01.AccessKey = "I"
    Me.sbbButtonBar_B01.CausesValidation = True
    Me.sbbButtonBar_B01.Default = True
    Me.sbbButtonBar_B01.Enabled = True
    Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
    Me.sbbButtonBar_B01.SeparatorAfter = False
    Me.sbbButtonBar_B01.Tag = ""
    Me.sbbButtonBar_B01.Text = "Imprime"
    Me.sbbButtonBar_B01.Visible = True
    '
    'sbbButtonBar_B02
    '
    Me.sbbButtonBar_B02.AccessKey = "L"
    Me.sbbButtonBar_B02.CausesValidation = False
    Me.sbbButtonBar_B02.Default = True
    Me.sbbButtonBar_B02.Enabled = True
    Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
    Me.sbbButtonBar_B02.SeparatorAfter = False
    Me.sbbButtonBar_B02.Tag = ""
    Me.sbbButtonBar_B02.Text = "Limpa"
    Me.sbbButtonBar_B02.Visible = True
    '
    'Panel3D1
    '
    Me.Panel3D1.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
    Me.Panel3D1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
    Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
    Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Panel3D1.Location = New System.Drawing.Point(4, 165)
    Me.Panel3D1.Name = "Panel3D1"
    Me.Panel3D1.Size = New System.Drawing.Size(497, 109)
    Me.Panel3D1.TabIndex = 6
    '
    'Frame3D4
    '
    Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D4.Location = New System.Drawing.Point(252, 14)
    Me.Frame3D4.Name = "Frame3D4"
    Me.Frame3D4.Size = New System.Drawing.Size(228, 91)
    Me.Frame3D4.TabIndex = 13
    Me.Frame3D4.Text = "Listar"
    '
    'chkBloqueado
    '
    Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
    Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkBloqueado.Location = New System.Drawing.Point(28, 62)
    Me.chkBloqueado.Name = "chkBloqueado"
    Me.chkBloqueado.Size = New System.Drawing.Size(163, 19)
    Me.chkBloqueado.TabIndex = 16
    Me.chkBloqueado.Text = "Materiais Bl&oqueados"
    '
    'chkDsCompleta
    '
    Me.chkDsCompleta.BackColor = System.Drawing.SystemColors.Control
    Me.chkDsCompleta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkDsCompleta.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkDsCompleta.HelpContextID = 408000008
    Me.chkDsCompleta.Location = New System.Drawing.Point(28, 42)
    Me.chkDsCompleta.Name = "chkDsCompleta"
    Me.chkDsCompleta.Size = New System.Drawing.Size(188, 18)
    Me.chkDsCompleta.TabIndex = 15
    Me.chkDsCompleta.Text = "&Descrição completa"
    '
    'chkValor
    '
    Me.chkValor.BackColor = System.Drawing.SystemColors.Control
    Me.chkValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkValor.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkValor.HelpContextID = 408000006
    Me.chkValor.Location = New System.Drawing.Point(28, 20)
    Me.chkValor.Name = "chkValor"
    Me.chkValor.Size = New System.Drawing.Size(188, 18)
    Me.chkValor.TabIndex = 14
    Me.chkValor.Text = "&Valor e quantidade"
    '
    'Frame3D2
    '
    Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D2.Location = New System.Drawing.Point(16, 60)
    Me.Frame3D2.Name = "Frame3D2"
    Me.Frame3D2.Size = New System.Drawing.Size(221, 44)
    Me.Frame3D2.TabIndex = 10
    Me.Frame3D2.Text = "Material"
    '
    'optMaterialAlfabetico
    '
    Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
    Me.optMaterialAlfabetico.Caption = "Alfabéti&co"
    Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optMaterialAlfabetico.HelpContextID = 408000005
    Me.optMaterialAlfabetico.Location = New System.Drawing.Point(116, 16)
    Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
    Me.optMaterialAlfabetico.Size = New System.Drawing.Size(100, 20)
    Me.optMaterialAlfabetico.TabIndex = 12
    Me.optMaterialAlfabetico.TabStop = True
    '
    'optMaterialNumerico
    '
    Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
    Me.optMaterialNumerico.Caption = "Nu&mérico"
    Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optMaterialNumerico.HelpContextID = 408000005
    Me.optMaterialNumerico.Location = New System.Drawing.Point(13, 15)
    Me.optMaterialNumerico.Name = "optMaterialNumerico"
    Me.optMaterialNumerico.Size = New System.Drawing.Size(88, 20)
    Me.optMaterialNumerico.TabIndex = 11
    Me.optMaterialNumerico.TabStop = True
    Me.optMaterialNumerico.Value = True
    '
    'Frame3D1
    '
    Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D1.Location = New System.Drawing.Point(16, 14)
    Me.Frame3D1.Name = "Frame3D1"
    Me.Frame3D1.Size = New System.Drawing.Size(221, 46)
    Me.Frame3D1.TabIndex = 7
    Me.Frame3D1.Text = "Almoxarifado"
    '
    'optAlmoxarifadoNumerico
    '
    Me.optAlmoxarifadoNumerico.BackColor = System.Drawing.SystemColors.Control
    Me.optAlmoxarifadoNumerico.Caption = "&Numérico"
    Me.optAlmoxarifadoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optAlmoxarifadoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optAlmoxarifadoNumerico.HelpContextID = 408000004
    Me.optAlmoxarifadoNumerico.Location = New System.Drawing.Point(13, 17)
    Me.optAlmoxarifadoNumerico.Name = "optAlmoxarifadoNumerico"
    Me.optAlmoxarifadoNumerico.Size = New System.Drawing.Size(85, 20)
    Me.optAlmoxarifadoNumerico.TabIndex = 8
    Me.optAlmoxarifadoNumerico.TabStop = True
    Me.optAlmoxarifadoNumerico.Value = True
    '
    'optAlmoxarifadoAlfabetico
    '
    Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
    Me.optAlmoxarifadoAlfabetico.Caption = "Alfa&bético"
    Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optAlmoxarifadoAlfabetico.HelpContextID = 408000004
    Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(116, 17)
    Me.optAlmoxarifadoAlfabetico.Name = "optAlmoxarifadoAlfabetico"
    Me.optAlmoxarifadoAlfabetico.Size = New System.Drawing.Size(100, 20)
    Me.optAlmoxarifadoAlfabetico.TabIndex = 9
    Me.optAlmoxarifadoAlfabetico.TabStop = True
    '
    'mskcdAlmoxarifado
    '
    Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
    Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
    Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
    Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Number
    Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdAlmoxarifado.HelpButton = True
    Me.mskcdAlmoxarifado.HelpContextID = 408000001
    Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(30, 68)
    Me.mskcdAlmoxarifado.Mask = "####"
    Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
    Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Both
    Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(131, 19)
    Me.mskcdAlmoxarifado.TabIndex = 2
    Me.mskcdAlmoxarifado.Text = ""
    '
    'mskUnidadeGestora
    '
    Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
    Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
    Me.mskUnidadeGestora.ConsiderNullAsZero = False
    Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Number
    Me.mskUnidadeGestora.DescriptionLength = 27
    Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskUnidadeGestora.HelpButton = True
    Me.mskUnidadeGestora.Location = New System.Drawing.Point(10, 44)
    Me.mskUnidadeGestora.Mask = "0000"
    Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
    Me.mskUnidadeGestora.Size = New System.Drawing.Size(454, 19)
    Me.mskUnidadeGestora.TabIndex = 1
    Me.mskUnidadeGestora.Text = ""
    '
    'lbldaMaterial
    '
    Me.lbldaMaterial.AutoSize = False
    Me.lbldaMaterial.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
    Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbldaMaterial.Location = New System.Drawing.Point(178, 145)
    Me.lbldaMaterial.Name = "lbldaMaterial"
    Me.lbldaMaterial.Size = New System.Drawing.Size(309, 13)
    Me.lbldaMaterial.TabIndex = 17
    '
    'lbldsClassificacao
    '
    Me.lbldsClassificacao.AutoSize = False
    Me.lbldsClassificacao.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
    Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbldsClassificacao.Location = New System.Drawing.Point(188, 121)
    Me.lbldsClassificacao.Name = "lbldsClassificacao"
    Me.lbldsClassificacao.Size = New System.Drawing.Size(299, 13)
    Me.lbldsClassificacao.TabIndex = 18
    '
    'lbldsAlmoxarifado
    '
    Me.lbldsAlmoxarifado.AutoSize = False
    Me.lbldsAlmoxarifado.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
    Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(162, 73)
    Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
    Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(325, 13)
    Me.lbldsAlmoxarifado.TabIndex = 19
    '
    'frmFolhaContagem
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.ClientSize = New System.Drawing.Size(506, 280)
    Me.HelpContextID = 408000000
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(219, 153)
    Me.MDIChild = True
    Me.MaxButton = False
    Me.Name = "frmFolhaContagem"
    Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
    Me.Text = "Folha de Contagem"
    Me.Controls.Add(Me.mskcdLocalFisico)
    Me.Controls.Add(Me.mskcdMaterial)
    Me.Controls.Add(Me.mskcdClasseReduzido)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.Panel3D1)
    Me.Panel3D1.Controls.Add(Me.Frame3D4)
    Me.Frame3D4.Controls.Add(Me.chkBloqueado)
    Me.Frame3D4.Controls.Add(Me.chkDsCompleta)
    Me.Frame3D4.Controls.Add(Me.chkValor)
    Me.Panel3D1.Controls.Add(Me.Frame3D2)
    Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
    Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
    Me.Panel3D1.Controls.Add(Me.Frame3D1)
    Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
    Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
    Me.Controls.Add(Me.mskcdAlmoxarifado)
    Me.Controls.Add(Me.mskUnidadeGestora)
    Me.Controls.Add(Me.lbldaMaterial)
    Me.Controls.Add(Me.lbldsClassificacao)
    Me.Controls.Add(Me.lbldsAlmoxarifado)
    Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
    CType(Me.mskcdLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.sbbButtonBar.ResumeLayout(False)
    CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel3D1.ResumeLayout(False)
    Me.Frame3D4.ResumeLayout(False)
    Me.Frame3D2.ResumeLayout(False)
    Me.Frame3D1.ResumeLayout(False)
    CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Public WithEvents mskcdLocalFisico As SUControls.SUMask
  Public WithEvents mskcdMaterial As SUControls.SUMask
  Public WithEvents mskcdClasseReduzido As SUControls.SUMask
  Public WithEvents sbbButtonBar As SUControls.SUButtonBar
  Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
  Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
  Public WithEvents Panel3D1 As SUControls.SUPictureBox
  Public WithEvents Frame3D4 As SUControls.SUFrame
  Public WithEvents chkBloqueado As SUControls.SUCheckBox
  Public WithEvents chkDsCompleta As SUControls.SUCheckBox
  Public WithEvents chkValor As SUControls.SUCheckBox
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
End Class
