Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFichaMovimentoTCMCE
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFichaMovimentoTCMCE))
    Me.mskDtFinal = New SUControls.SUMask()
    Me.mskDtInicial = New SUControls.SUMask()
    Me.mskCdMaterial = New SUControls.SUMask()
    Me.mskClassificacao = New SUControls.SUMask()
    Me.mskCdAlmoxarifado = New SUControls.SUMask()
    Me.sbbButtonBar = New SUControls.SUButtonBar()
    Me.sbbButtonBar_B01 = New SUControls.SUButtonBarButton()
    Me.sbbButtonBar_B02 = New SUControls.SUButtonBarButton()
    Me.lblDsMaterial = New SUControls.SULabel()
    Me.lblDsClassificacao = New SUControls.SULabel()
    Me.lbldsAlmoxarifado = New SUControls.SULabel()
    CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskDtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskCdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskCdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.sbbButtonBar.SuspendLayout()
    Me.SuspendLayout()
    '
    'mskDtFinal
    '
    Me.mskDtFinal.Caption = "Data Final:"
    Me.mskDtFinal.ConsiderNullAsZero = False
    Me.mskDtFinal.DataType = SUControls.SUMaskDataType.TSUDate
    Me.mskDtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskDtFinal.HelpContextID = 4
    Me.mskDtFinal.Location = New System.Drawing.Point(180, 128)
    Me.mskDtFinal.Mask = "DD/MM/YYYY"
    Me.mskDtFinal.Name = "mskDtFinal"
    Me.mskDtFinal.Size = New System.Drawing.Size(145, 19)
    Me.mskDtFinal.TabIndex = 4
    Me.mskDtFinal.Text = ""
    '
    'mskDtInicial
    '
    Me.mskDtInicial.Caption = "Data Inicial:"
    Me.mskDtInicial.ConsiderNullAsZero = False
    Me.mskDtInicial.DataType = SUControls.SUMaskDataType.TSUDate
    Me.mskDtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskDtInicial.HelpContextID = 4
    Me.mskDtInicial.Location = New System.Drawing.Point(24, 128)
    Me.mskDtInicial.Mask = "DD/MM/YYYY"
    Me.mskDtInicial.Name = "mskDtInicial"
    Me.mskDtInicial.Size = New System.Drawing.Size(145, 19)
    Me.mskDtInicial.TabIndex = 3
    Me.mskDtInicial.Text = ""
    '
    'mskCdMaterial
    '
    Me.mskCdMaterial.Caption = "Material:"
    Me.mskCdMaterial.ConsiderNullAsZero = False
    Me.mskCdMaterial.DataType = SUControls.SUMaskDataType.TSUNumericWithoutDecimal
    Me.mskCdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskCdMaterial.HelpButton = True
    Me.mskCdMaterial.HelpContextID = 3
    Me.mskCdMaterial.Location = New System.Drawing.Point(40, 100)
    Me.mskCdMaterial.Mask = "######"
    Me.mskCdMaterial.Name = "mskCdMaterial"
    Me.mskCdMaterial.Size = New System.Drawing.Size(122, 19)
    Me.mskCdMaterial.TabIndex = 2
    Me.mskCdMaterial.Text = ""
    '
    'mskClassificacao
    '
    Me.mskClassificacao.Caption = "Classificação:"
    Me.mskClassificacao.ConsiderNullAsZero = False
    Me.mskClassificacao.DataType = SUControls.SUMaskDataType.TSUNumericWithoutDecimal
    Me.mskClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskClassificacao.HelpButton = True
    Me.mskClassificacao.HelpContextID = 2
    Me.mskClassificacao.Location = New System.Drawing.Point(12, 72)
    Me.mskClassificacao.Mask = "#######"
    Me.mskClassificacao.Name = "mskClassificacao"
    Me.mskClassificacao.Size = New System.Drawing.Size(149, 19)
    Me.mskClassificacao.TabIndex = 1
    Me.mskClassificacao.Text = ""
    '
    'mskCdAlmoxarifado
    '
    Me.mskCdAlmoxarifado.Caption = "Almoxarifado:"
    Me.mskCdAlmoxarifado.ConsiderNullAsZero = False
    Me.mskCdAlmoxarifado.DataType = SUControls.SUMaskDataType.TSUNumericWithoutDecimal
    Me.mskCdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskCdAlmoxarifado.HelpButton = True
    Me.mskCdAlmoxarifado.HelpContextID = 1
    Me.mskCdAlmoxarifado.Location = New System.Drawing.Point(16, 44)
    Me.mskCdAlmoxarifado.Mask = "####"
    Me.mskCdAlmoxarifado.Name = "mskCdAlmoxarifado"
    Me.mskCdAlmoxarifado.Size = New System.Drawing.Size(125, 19)
    Me.mskCdAlmoxarifado.TabIndex = 0
    Me.mskCdAlmoxarifado.Text = ""
    '
    'sbbButtonBar
    '
    Me.CancelButton = Me.sbbButtonBar
    Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
    Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
    Me.sbbButtonBar.CausesValidation = False
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(396, 39)
    Me.sbbButtonBar.TabIndex = 5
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
    'lblDsMaterial
    '
    Me.lblDsMaterial.AutoSize = False
    Me.lblDsMaterial.BackColor = System.Drawing.SystemColors.Control
    Me.lblDsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblDsMaterial.Location = New System.Drawing.Point(168, 104)
    Me.lblDsMaterial.Name = "lblDsMaterial"
    Me.lblDsMaterial.Size = New System.Drawing.Size(221, 13)
    Me.lblDsMaterial.TabIndex = 8
    '
    'lblDsClassificacao
    '
    Me.lblDsClassificacao.AutoSize = False
    Me.lblDsClassificacao.BackColor = System.Drawing.SystemColors.Control
    Me.lblDsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblDsClassificacao.Location = New System.Drawing.Point(168, 76)
    Me.lblDsClassificacao.Name = "lblDsClassificacao"
    Me.lblDsClassificacao.Size = New System.Drawing.Size(221, 13)
    Me.lblDsClassificacao.TabIndex = 7
    '
    'lbldsAlmoxarifado
    '
    Me.lbldsAlmoxarifado.AutoSize = False
    Me.lbldsAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
    Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(148, 48)
    Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
    Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(241, 13)
    Me.lbldsAlmoxarifado.TabIndex = 6
    '
    'FrmFichaMovimentoTCMCE
    '
    Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.ClientSize = New System.Drawing.Size(396, 158)
    Me.HelpContextID = 200001000
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(0, 4)
    Me.MDIChild = True
    Me.MaxButton = False
    Me.Name = "FrmFichaMovimentoTCMCE"
    Me.StartUpPosition = VBRUN.StartUpPositionConstants.vbStartUpManual
    Me.Tag = "FichaMovimentoTCMCE"
    Me.Text = "Ficha de Movimentação TCM/CE"
    Me.Controls.Add(Me.mskDtFinal)
    Me.Controls.Add(Me.mskDtInicial)
    Me.Controls.Add(Me.mskCdMaterial)
    Me.Controls.Add(Me.mskClassificacao)
    Me.Controls.Add(Me.mskCdAlmoxarifado)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.lblDsMaterial)
    Me.Controls.Add(Me.lblDsClassificacao)
    Me.Controls.Add(Me.lbldsAlmoxarifado)
    Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
    CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskDtInicial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskCdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskCdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.sbbButtonBar.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Public WithEvents mskDtFinal As SUControls.SUMask
    Public WithEvents mskDtInicial As SUControls.SUMask
    Public WithEvents mskCdMaterial As SUControls.SUMask
    Public WithEvents mskClassificacao As SUControls.SUMask
    Public WithEvents mskCdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lblDsMaterial As SUControls.SULabel
    Public WithEvents lblDsClassificacao As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel

End Class
