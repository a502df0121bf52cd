<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioConsumoComparativoMensal2
    Inherits SUControls.SUForm

    'Do not change the current method, use InitializeComponents to instantiate your components (Shift+F2)
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Frame3D = New VBLibrary.VB6ControlArray(Of SUControls.SUFrame)(New SUControls.SUFrame() {Frame3D_000, Frame3D_001})

        'Add any initialization after the InitializeComponent() call.
        MyBase.ObjectIsInitializing = False

    End Sub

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioConsumoComparativoMensal2))
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Panel3D = New SUControls.SUPictureBox()
        Me.Frame3D_000 = New SUControls.SUFrame()
        Me.chkAcertoSaida = New SUControls.SUCheckBox()
        Me.chkRequisicao = New SUControls.SUCheckBox()
        Me.chkAplicacaoImediata = New SUControls.SUCheckBox()
        Me.chkDevNota = New SUControls.SUCheckBox()
        Me.chkTransferenciaSaida = New SUControls.SUCheckBox()
        Me.chkBaixaInserviveis = New SUControls.SUCheckBox()
        Me.Frame3D_001 = New SUControls.SUFrame()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskdtInicial = New SUControls.SUMask()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D.SuspendLayout()
        Me.Frame3D_000.SuspendLayout()
        Me.Frame3D_001.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.AAtoAZ
        Me.mskcdClasseReduzido.DescriptionLength = 25
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 2
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(24, 95)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(436, 20)
        Me.mskcdClasseReduzido.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.AAtoAZ
        Me.mskcdAlmoxarifado.DescriptionLength = 28
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(27, 67)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(449, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.AAtoAZ
        Me.mskcdMaterial.DescriptionLength = 25
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 3
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(52, 121)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskcdMaterial.Size = New System.Drawing.Size(408, 20)
        Me.mskcdMaterial.TabIndex = 4
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(498, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.AAtoAZ
        Me.mskUnidadeGestora.DescriptionLength = 30
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(6, 42)
        Me.mskUnidadeGestora.Mask = Global.Microsoft.VisualBasic.ChrW(48) & Global.Microsoft.VisualBasic.ChrW(48) & Global.Microsoft.VisualBasic.ChrW(48) & Global.Microsoft.VisualBasic.ChrW(48)
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(487, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'Panel3D
        '
        Me.Panel3D.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D.Controls.Add(Me.Frame3D_000)
        Me.Panel3D.Controls.Add(Me.Frame3D_001)
        Me.Panel3D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D.Location = New System.Drawing.Point(8, 148)
        Me.Panel3D.Name = "Panel3D"
        Me.Panel3D.Size = New System.Drawing.Size(487, 188)
        Me.Panel3D.TabIndex = 5
        '
        'Frame3D_000
        '
        Me.Frame3D_000.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D_000.Controls.Add(Me.chkAcertoSaida)
        Me.Frame3D_000.Controls.Add(Me.chkRequisicao)
        Me.Frame3D_000.Controls.Add(Me.chkAplicacaoImediata)
        Me.Frame3D_000.Controls.Add(Me.chkDevNota)
        Me.Frame3D_000.Controls.Add(Me.chkTransferenciaSaida)
        Me.Frame3D_000.Controls.Add(Me.chkBaixaInserviveis)
        Me.Frame3D_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D_000.Location = New System.Drawing.Point(252, 12)
        Me.Frame3D_000.Name = "Frame3D_000"
        Me.Frame3D_000.Size = New System.Drawing.Size(225, 160)
        Me.Frame3D_000.TabIndex = 1
        Me.Frame3D_000.TabStop = False
        Me.Frame3D_000.Text = "Saída"
        '
        'chkAcertoSaida
        '
        Me.chkAcertoSaida.BackColor = System.Drawing.SystemColors.Control
        Me.chkAcertoSaida.Checked = True
        Me.chkAcertoSaida.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAcertoSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAcertoSaida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcertoSaida.HelpContextID = 404070015
        Me.chkAcertoSaida.Location = New System.Drawing.Point(13, 104)
        Me.chkAcertoSaida.Name = "chkAcertoSaida"
        Me.chkAcertoSaida.Size = New System.Drawing.Size(202, 18)
        Me.chkAcertoSaida.TabIndex = 4
        Me.chkAcertoSaida.Tag = "9"
        Me.chkAcertoSaida.Text = "Acerto de inventário (saída)"
        Me.chkAcertoSaida.UseVisualStyleBackColor = False
        '
        'chkRequisicao
        '
        Me.chkRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkRequisicao.Checked = True
        Me.chkRequisicao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequisicao.HelpContextID = 404070011
        Me.chkRequisicao.Location = New System.Drawing.Point(13, 27)
        Me.chkRequisicao.Name = "chkRequisicao"
        Me.chkRequisicao.Size = New System.Drawing.Size(110, 18)
        Me.chkRequisicao.TabIndex = 0
        Me.chkRequisicao.Tag = "1"
        Me.chkRequisicao.Text = "Requisição"
        Me.chkRequisicao.UseVisualStyleBackColor = False
        '
        'chkAplicacaoImediata
        '
        Me.chkAplicacaoImediata.BackColor = System.Drawing.SystemColors.Control
        Me.chkAplicacaoImediata.Checked = True
        Me.chkAplicacaoImediata.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAplicacaoImediata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAplicacaoImediata.HelpContextID = 404070012
        Me.chkAplicacaoImediata.Location = New System.Drawing.Point(13, 46)
        Me.chkAplicacaoImediata.Name = "chkAplicacaoImediata"
        Me.chkAplicacaoImediata.Size = New System.Drawing.Size(146, 18)
        Me.chkAplicacaoImediata.TabIndex = 1
        Me.chkAplicacaoImediata.Tag = "2"
        Me.chkAplicacaoImediata.Text = "Aplicação imediata"
        Me.chkAplicacaoImediata.UseVisualStyleBackColor = False
        '
        'chkDevNota
        '
        Me.chkDevNota.BackColor = System.Drawing.SystemColors.Control
        Me.chkDevNota.Checked = True
        Me.chkDevNota.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDevNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDevNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDevNota.HelpContextID = 404070013
        Me.chkDevNota.Location = New System.Drawing.Point(13, 66)
        Me.chkDevNota.Name = "chkDevNota"
        Me.chkDevNota.Size = New System.Drawing.Size(178, 18)
        Me.chkDevNota.TabIndex = 2
        Me.chkDevNota.Tag = "4"
        Me.chkDevNota.Text = "Devolução ao fornecedor"
        Me.chkDevNota.UseVisualStyleBackColor = False
        '
        'chkTransferenciaSaida
        '
        Me.chkTransferenciaSaida.BackColor = System.Drawing.SystemColors.Control
        Me.chkTransferenciaSaida.Checked = True
        Me.chkTransferenciaSaida.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTransferenciaSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferenciaSaida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTransferenciaSaida.HelpContextID = 404070014
        Me.chkTransferenciaSaida.Location = New System.Drawing.Point(13, 85)
        Me.chkTransferenciaSaida.Name = "chkTransferenciaSaida"
        Me.chkTransferenciaSaida.Size = New System.Drawing.Size(140, 18)
        Me.chkTransferenciaSaida.TabIndex = 3
        Me.chkTransferenciaSaida.Tag = "5"
        Me.chkTransferenciaSaida.Text = "Transferência (saída)"
        Me.chkTransferenciaSaida.UseVisualStyleBackColor = False
        '
        'chkBaixaInserviveis
        '
        Me.chkBaixaInserviveis.BackColor = System.Drawing.SystemColors.Control
        Me.chkBaixaInserviveis.Checked = True
        Me.chkBaixaInserviveis.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBaixaInserviveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBaixaInserviveis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBaixaInserviveis.Location = New System.Drawing.Point(13, 123)
        Me.chkBaixaInserviveis.Name = "chkBaixaInserviveis"
        Me.chkBaixaInserviveis.Size = New System.Drawing.Size(164, 18)
        Me.chkBaixaInserviveis.TabIndex = 5
        Me.chkBaixaInserviveis.Tag = "15"
        Me.chkBaixaInserviveis.Text = "Baixa de Inserviveis"
        Me.chkBaixaInserviveis.UseVisualStyleBackColor = False
        '
        'Frame3D_001
        '
        Me.Frame3D_001.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D_001.Controls.Add(Me.mskdtFinal)
        Me.Frame3D_001.Controls.Add(Me.mskdtInicial)
        Me.Frame3D_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D_001.Location = New System.Drawing.Point(8, 12)
        Me.Frame3D_001.Name = "Frame3D_001"
        Me.Frame3D_001.Size = New System.Drawing.Size(205, 53)
        Me.Frame3D_001.TabIndex = 0
        Me.Frame3D_001.TabStop = False
        Me.Frame3D_001.Text = "Período"
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 5
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(104, 22)
        Me.mskdtFinal.Mask = "MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskdtFinal.Size = New System.Drawing.Size(85, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 4
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(12, 22)
        Me.mskdtInicial.Mask = "MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskdtInicial.Size = New System.Drawing.Size(85, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'frmRelatorioConsumoComparativoMensal2
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(498, 337)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.Panel3D)
        Me.HelpContextID = 405040000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(711, 331)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioConsumoComparativoMensal2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consumo por Almoxarifado - Comparativo Mensal"
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D.ResumeLayout(False)
        Me.Frame3D_000.ResumeLayout(False)
        Me.Frame3D_001.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public Frame3D As VBLibrary.VB6ControlArray(Of SUControls.SUFrame)
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Panel3D As SUControls.SUPictureBox
    Public WithEvents Frame3D_000 As SUControls.SUFrame
    Public WithEvents chkAcertoSaida As SUControls.SUCheckBox
    Public WithEvents chkRequisicao As SUControls.SUCheckBox
    Public WithEvents chkAplicacaoImediata As SUControls.SUCheckBox
    Public WithEvents chkDevNota As SUControls.SUCheckBox
    Public WithEvents chkTransferenciaSaida As SUControls.SUCheckBox
    Public WithEvents chkBaixaInserviveis As SUControls.SUCheckBox
    Public WithEvents Frame3D_001 As SUControls.SUFrame
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
End Class
