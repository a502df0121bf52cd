<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelSolicitaTransf
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelSolicitaTransf))
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.FrameSituacao = New SUControls.SUFrame()
        Me.chkPendente = New SUControls.SUCheckBox()
        Me.chkAtendidas = New SUControls.SUCheckBox()
        Me.FramePeriodo = New SUControls.SUFrame()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskCdMaterial = New SUControls.SUMask()
        Me.mskNrSolicitacao = New SUControls.SUMask()
        Me.mskSolicitado = New SUControls.SUMask()
        Me.mskSolicitante = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.sbbButtonBar_B01 = New SUControls.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New SUControls.SUButtonBarButton()
        Me.lblSolicitado = New SUControls.SULabel()
        Me.lblSolicitante = New SUControls.SULabel()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameSituacao.SuspendLayout()
        Me.FramePeriodo.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrSolicitacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSolicitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSolicitante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.su_maRight
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.su_dtString
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(40, 48)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(431, 19)
        Me.mskUnidadeGestora.TabIndex = 0
        Me.mskUnidadeGestora.Text = ""
        '
        'FrameSituacao
        '
        Me.FrameSituacao.BackColor = System.Drawing.SystemColors.Control
        Me.FrameSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSituacao.Location = New System.Drawing.Point(76, 240)
        Me.FrameSituacao.Name = "FrameSituacao"
        Me.FrameSituacao.Size = New System.Drawing.Size(345, 45)
        Me.FrameSituacao.TabIndex = 11
        Me.FrameSituacao.Text = "Situação"
        '
        'chkPendente
        '
        Me.chkPendente.BackColor = System.Drawing.SystemColors.Control
        Me.chkPendente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPendente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPendente.HelpContextID = 7
        Me.chkPendente.Location = New System.Drawing.Point(216, 16)
        Me.chkPendente.Name = "chkPendente"
        Me.chkPendente.Size = New System.Drawing.Size(95, 21)
        Me.chkPendente.TabIndex = 8
        Me.chkPendente.Text = "&Pendentes"
        Me.chkPendente.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'chkAtendidas
        '
        Me.chkAtendidas.BackColor = System.Drawing.SystemColors.Control
        Me.chkAtendidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtendidas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAtendidas.HelpContextID = 7
        Me.chkAtendidas.Location = New System.Drawing.Point(56, 20)
        Me.chkAtendidas.Name = "chkAtendidas"
        Me.chkAtendidas.Size = New System.Drawing.Size(103, 18)
        Me.chkAtendidas.TabIndex = 7
        Me.chkAtendidas.Text = "A&tendidas"
        Me.chkAtendidas.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked
        '
        'FramePeriodo
        '
        Me.FramePeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.FramePeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePeriodo.Location = New System.Drawing.Point(76, 188)
        Me.FramePeriodo.Name = "FramePeriodo"
        Me.FramePeriodo.Size = New System.Drawing.Size(345, 45)
        Me.FramePeriodo.TabIndex = 10
        Me.FramePeriodo.Text = "Período"
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.su_dtDate
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 5
        Me.mskdtInicial.Location = New System.Drawing.Point(28, 17)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.MaxLength = 10
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.su_msHorizontal
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 19)
        Me.mskdtInicial.TabIndex = 5
        Me.mskdtInicial.Text = ""
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.su_dtDate
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 6
        Me.mskdtFinal.Location = New System.Drawing.Point(190, 17)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.MaxLength = 10
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.su_msHorizontal
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 19)
        Me.mskdtFinal.TabIndex = 6
        Me.mskdtFinal.Text = ""
        '
        'mskCdMaterial
        '
        Me.mskCdMaterial.Alignment = SUControls.SUMaskAlignment.su_maRight
        Me.mskCdMaterial.Caption = "Código Material:"
        Me.mskCdMaterial.ConsiderNullAsZero = False
        Me.mskCdMaterial.DataType = SUControls.SUMaskDataType.su_dtString
        Me.mskCdMaterial.DescriptionLength = 23
        Me.mskCdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdMaterial.HelpButton = True
        Me.mskCdMaterial.HelpContextID = 4
        Me.mskCdMaterial.Location = New System.Drawing.Point(48, 160)
        Me.mskCdMaterial.Mask = "######"
        Me.mskCdMaterial.Name = "mskCdMaterial"
        Me.mskCdMaterial.Size = New System.Drawing.Size(421, 19)
        Me.mskCdMaterial.TabIndex = 4
        Me.mskCdMaterial.Text = ""
        '
        'mskNrSolicitacao
        '
        Me.mskNrSolicitacao.Caption = "Nº Solicitação:"
        Me.mskNrSolicitacao.ConsiderNullAsZero = False
        Me.mskNrSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrSolicitacao.HelpButton = True
        Me.mskNrSolicitacao.HelpContextID = 3
        Me.mskNrSolicitacao.Location = New System.Drawing.Point(52, 132)
        Me.mskNrSolicitacao.Name = "mskNrSolicitacao"
        Me.mskNrSolicitacao.Size = New System.Drawing.Size(181, 19)
        Me.mskNrSolicitacao.TabIndex = 3
        Me.mskNrSolicitacao.Text = ""
        '
        'mskSolicitado
        '
        Me.mskSolicitado.Alignment = SUControls.SUMaskAlignment.su_maRight
        Me.mskSolicitado.Caption = "Almoxarifado Solicitado:"
        Me.mskSolicitado.ConsiderNullAsZero = False
        Me.mskSolicitado.DataType = SUControls.SUMaskDataType.su_dtString
        Me.mskSolicitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSolicitado.HelpButton = True
        Me.mskSolicitado.HelpContextID = 2
        Me.mskSolicitado.Location = New System.Drawing.Point(12, 104)
        Me.mskSolicitado.Mask = "####"
        Me.mskSolicitado.Name = "mskSolicitado"
        Me.mskSolicitado.Size = New System.Drawing.Size(189, 19)
        Me.mskSolicitado.TabIndex = 2
        Me.mskSolicitado.Text = ""
        '
        'mskSolicitante
        '
        Me.mskSolicitante.Alignment = SUControls.SUMaskAlignment.su_maRight
        Me.mskSolicitante.Caption = "Almoxarifado Solicitante:"
        Me.mskSolicitante.ConsiderNullAsZero = False
        Me.mskSolicitante.DataType = SUControls.SUMaskDataType.su_dtString
        Me.mskSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSolicitante.HelpButton = True
        Me.mskSolicitante.HelpContextID = 1
        Me.mskSolicitante.Location = New System.Drawing.Point(8, 76)
        Me.mskSolicitante.Mask = "####"
        Me.mskSolicitante.Name = "mskSolicitante"
        Me.mskSolicitante.Size = New System.Drawing.Size(193, 19)
        Me.mskSolicitante.TabIndex = 1
        Me.mskSolicitante.Text = ""
        Me.CancelButton = Me.sbbButtonBar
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(479, 39)
        Me.sbbButtonBar.TabIndex = 9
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
        'lblSolicitado
        '
        Me.lblSolicitado.AutoSize = False
        Me.lblSolicitado.BackColor = System.Drawing.SystemColors.Control
        Me.lblSolicitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSolicitado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSolicitado.Location = New System.Drawing.Point(204, 108)
        Me.lblSolicitado.Name = "lblSolicitado"
        Me.lblSolicitado.Size = New System.Drawing.Size(265, 13)
        Me.lblSolicitado.TabIndex = 13
        '
        'lblSolicitante
        '
        Me.lblSolicitante.AutoSize = False
        Me.lblSolicitante.BackColor = System.Drawing.SystemColors.Control
        Me.lblSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSolicitante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSolicitante.Location = New System.Drawing.Point(204, 80)
        Me.lblSolicitante.Name = "lblSolicitante"
        Me.lblSolicitante.Size = New System.Drawing.Size(265, 13)
        Me.lblSolicitante.TabIndex = 12
        '
        'frmRelSolicitaTransf
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(479, 296)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(265, 279)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmRelSolicitaTransf"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Relatório de Solicitação de Transferência"
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.FrameSituacao)
        Me.FrameSituacao.Controls.Add(Me.chkPendente)
        Me.FrameSituacao.Controls.Add(Me.chkAtendidas)
        Me.Controls.Add(Me.FramePeriodo)
        Me.FramePeriodo.Controls.Add(Me.mskdtInicial)
        Me.FramePeriodo.Controls.Add(Me.mskdtFinal)
        Me.Controls.Add(Me.mskCdMaterial)
        Me.Controls.Add(Me.mskNrSolicitacao)
        Me.Controls.Add(Me.mskSolicitado)
        Me.Controls.Add(Me.mskSolicitante)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lblSolicitado)
        Me.Controls.Add(Me.lblSolicitante)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameSituacao.ResumeLayout(False)
        Me.FramePeriodo.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrSolicitacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSolicitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSolicitante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents FrameSituacao As SUControls.SUFrame
    Public WithEvents chkPendente As SUControls.SUCheckBox
    Public WithEvents chkAtendidas As SUControls.SUCheckBox
    Public WithEvents FramePeriodo As SUControls.SUFrame
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskCdMaterial As SUControls.SUMask
    Public WithEvents mskNrSolicitacao As SUControls.SUMask
    Public WithEvents mskSolicitado As SUControls.SUMask
    Public WithEvents mskSolicitante As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lblSolicitado As SUControls.SULabel
    Public WithEvents lblSolicitante As SUControls.SULabel
End Class
