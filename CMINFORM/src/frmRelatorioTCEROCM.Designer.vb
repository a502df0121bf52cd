<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioTCEROCM
    Inherits SUControls.SUForm

#Region " Código gerado pelo Windows Form Designer "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        Try
            If Disposing Then
                If Not (Components Is Nothing) Then
                    Components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    ' NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    ' Pode ser modificado usando o Windows Form Designer.  
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioTCEROCM))
        Me.FraRodape = New SUControls.SUFrame()
        Me.mskTitularUn = New SUControls.SUMask()
        Me.mskCargoTitular = New SUControls.SUMask()
        Me.mskContador = New SUControls.SUMask()
        Me.mskCRC = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.FraUG = New SUControls.SUFrame()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.FraPeriodo = New SUControls.SUFrame()
        Me.mskDtInicial = New SUControls.SUMask()
        Me.mskDtFinal = New SUControls.SUMask()
        Me.FraOrdenar = New SUControls.SUFrame()
        Me.optOrdenar1 = New SUControls.SUOptionButton()
        Me.optOrdenar0 = New SUControls.SUOptionButton()
        Me.ocxFrameDescricao = New SUControls.SUFrame()
        Me.optListarDescricao0 = New SUControls.SUOptionButton()
        Me.optListarDescricao1 = New SUControls.SUOptionButton()
        Me.FraRodape.SuspendLayout()
        CType(Me.mskTitularUn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCargoTitular, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskContador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCRC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraUG.SuspendLayout()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraPeriodo.SuspendLayout()
        CType(Me.mskDtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraOrdenar.SuspendLayout()
        Me.ocxFrameDescricao.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraRodape
        '
        Me.FraRodape.BackColor = System.Drawing.SystemColors.Control
        Me.FraRodape.Controls.Add(Me.mskTitularUn)
        Me.FraRodape.Controls.Add(Me.mskCargoTitular)
        Me.FraRodape.Controls.Add(Me.mskContador)
        Me.FraRodape.Controls.Add(Me.mskCRC)
        Me.FraRodape.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraRodape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraRodape.Location = New System.Drawing.Point(10, 234)
        Me.FraRodape.Name = "FraRodape"
        Me.FraRodape.Size = New System.Drawing.Size(449, 128)
        Me.FraRodape.TabIndex = 17
        Me.FraRodape.TabStop = False
        '
        'mskTitularUn
        '
        Me.mskTitularUn.Caption = "Titular da Unidade:"
        Me.mskTitularUn.ConsiderNullAsZero = False
        Me.mskTitularUn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskTitularUn.KeyPreview = True
        Me.mskTitularUn.Location = New System.Drawing.Point(8, 16)
        Me.mskTitularUn.MaxLength = 32767
        Me.mskTitularUn.Name = "mskTitularUn"
        Me.mskTitularUn.Size = New System.Drawing.Size(433, 20)
        Me.mskTitularUn.TabIndex = 10
        '
        'mskCargoTitular
        '
        Me.mskCargoTitular.Caption = "Cargo do Titular:"
        Me.mskCargoTitular.ConsiderNullAsZero = False
        Me.mskCargoTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCargoTitular.KeyPreview = True
        Me.mskCargoTitular.Location = New System.Drawing.Point(20, 43)
        Me.mskCargoTitular.MaxLength = 32767
        Me.mskCargoTitular.Name = "mskCargoTitular"
        Me.mskCargoTitular.Size = New System.Drawing.Size(421, 20)
        Me.mskCargoTitular.TabIndex = 11
        '
        'mskContador
        '
        Me.mskContador.Caption = "Contador/Técnico:"
        Me.mskContador.ConsiderNullAsZero = False
        Me.mskContador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskContador.KeyPreview = True
        Me.mskContador.Location = New System.Drawing.Point(8, 70)
        Me.mskContador.MaxLength = 32767
        Me.mskContador.Name = "mskContador"
        Me.mskContador.Size = New System.Drawing.Size(433, 20)
        Me.mskContador.TabIndex = 12
        '
        'mskCRC
        '
        Me.mskCRC.Caption = "Número CRC:"
        Me.mskCRC.ConsiderNullAsZero = False
        Me.mskCRC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCRC.KeyPreview = True
        Me.mskCRC.Location = New System.Drawing.Point(32, 98)
        Me.mskCRC.MaxLength = 32767
        Me.mskCRC.Name = "mskCRC"
        Me.mskCRC.Size = New System.Drawing.Size(192, 20)
        Me.mskCRC.TabIndex = 13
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(470, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'FraUG
        '
        Me.FraUG.BackColor = System.Drawing.SystemColors.Control
        Me.FraUG.Controls.Add(Me.mskUnidadeGestora)
        Me.FraUG.Controls.Add(Me.mskcdAlmoxarifado)
        Me.FraUG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraUG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraUG.Location = New System.Drawing.Point(8, 34)
        Me.FraUG.Name = "FraUG"
        Me.FraUG.Size = New System.Drawing.Size(450, 68)
        Me.FraUG.TabIndex = 1
        Me.FraUG.TabStop = False
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(5, 14)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(433, 20)
        Me.mskUnidadeGestora.TabIndex = 2
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 25
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(26, 40)
        Me.mskcdAlmoxarifado.Mask = "###0"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(413, 20)
        Me.mskcdAlmoxarifado.TabIndex = 3
        '
        'FraPeriodo
        '
        Me.FraPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.FraPeriodo.Controls.Add(Me.mskDtInicial)
        Me.FraPeriodo.Controls.Add(Me.mskDtFinal)
        Me.FraPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraPeriodo.Location = New System.Drawing.Point(9, 110)
        Me.FraPeriodo.Name = "FraPeriodo"
        Me.FraPeriodo.Size = New System.Drawing.Size(450, 45)
        Me.FraPeriodo.TabIndex = 14
        Me.FraPeriodo.TabStop = False
        '
        'mskDtInicial
        '
        Me.mskDtInicial.ConsiderNullAsZero = False
        Me.mskDtInicial.DataType = SUControls.SUMaskDataType.Date
        Me.mskDtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInicial.HelpContextID = 3
        Me.mskDtInicial.KeyPreview = True
        Me.mskDtInicial.Location = New System.Drawing.Point(284, 19)
        Me.mskDtInicial.Mask = "DD/MM/YYYY"
        Me.mskDtInicial.Name = "mskDtInicial"
        Me.mskDtInicial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskDtInicial.Size = New System.Drawing.Size(86, 20)
        Me.mskDtInicial.TabIndex = 4
        Me.mskDtInicial.TabStop = False
        Me.mskDtInicial.Visible = False
        '
        'mskDtFinal
        '
        Me.mskDtFinal.Caption = "Data:"
        Me.mskDtFinal.ConsiderNullAsZero = False
        Me.mskDtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskDtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtFinal.HelpContextID = 4
        Me.mskDtFinal.KeyPreview = True
        Me.mskDtFinal.Location = New System.Drawing.Point(5, 15)
        Me.mskDtFinal.Mask = "DD/MM/YYYY"
        Me.mskDtFinal.Name = "mskDtFinal"
        Me.mskDtFinal.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskDtFinal.Size = New System.Drawing.Size(122, 20)
        Me.mskDtFinal.TabIndex = 5
        '
        'FraOrdenar
        '
        Me.FraOrdenar.BackColor = System.Drawing.SystemColors.Control
        Me.FraOrdenar.Controls.Add(Me.optOrdenar1)
        Me.FraOrdenar.Controls.Add(Me.optOrdenar0)
        Me.FraOrdenar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraOrdenar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraOrdenar.Location = New System.Drawing.Point(10, 161)
        Me.FraOrdenar.Name = "FraOrdenar"
        Me.FraOrdenar.Size = New System.Drawing.Size(232, 71)
        Me.FraOrdenar.TabIndex = 15
        Me.FraOrdenar.TabStop = False
        Me.FraOrdenar.Text = "Ordenar"
        '
        'optOrdenar1
        '
        Me.optOrdenar1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdenar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdenar1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdenar1.HelpContextID = 2
        Me.optOrdenar1.Location = New System.Drawing.Point(8, 44)
        Me.optOrdenar1.Name = "optOrdenar1"
        Me.optOrdenar1.Size = New System.Drawing.Size(139, 18)
        Me.optOrdenar1.TabIndex = 7
        Me.optOrdenar1.TabStop = True
        Me.optOrdenar1.Text = "Preço Unitário Global"
        Me.optOrdenar1.UseVisualStyleBackColor = False
        '
        'optOrdenar0
        '
        Me.optOrdenar0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdenar0.Checked = True
        Me.optOrdenar0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdenar0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdenar0.HelpContextID = 2
        Me.optOrdenar0.Location = New System.Drawing.Point(8, 23)
        Me.optOrdenar0.Name = "optOrdenar0"
        Me.optOrdenar0.Size = New System.Drawing.Size(180, 18)
        Me.optOrdenar0.TabIndex = 6
        Me.optOrdenar0.TabStop = True
        Me.optOrdenar0.Text = "Especificação"
        Me.optOrdenar0.UseVisualStyleBackColor = False
        '
        'ocxFrameDescricao
        '
        Me.ocxFrameDescricao.BackColor = System.Drawing.SystemColors.Control
        Me.ocxFrameDescricao.Controls.Add(Me.optListarDescricao0)
        Me.ocxFrameDescricao.Controls.Add(Me.optListarDescricao1)
        Me.ocxFrameDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxFrameDescricao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ocxFrameDescricao.Location = New System.Drawing.Point(250, 161)
        Me.ocxFrameDescricao.Name = "ocxFrameDescricao"
        Me.ocxFrameDescricao.Size = New System.Drawing.Size(210, 71)
        Me.ocxFrameDescricao.TabIndex = 16
        Me.ocxFrameDescricao.TabStop = False
        Me.ocxFrameDescricao.Text = "Listar Nome"
        '
        'optListarDescricao0
        '
        Me.optListarDescricao0.BackColor = System.Drawing.SystemColors.Control
        Me.optListarDescricao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListarDescricao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListarDescricao0.HelpContextID = 2
        Me.optListarDescricao0.Location = New System.Drawing.Point(8, 24)
        Me.optListarDescricao0.Name = "optListarDescricao0"
        Me.optListarDescricao0.Size = New System.Drawing.Size(139, 18)
        Me.optListarDescricao0.TabIndex = 8
        Me.optListarDescricao0.TabStop = True
        Me.optListarDescricao0.Text = "Completo"
        Me.optListarDescricao0.UseVisualStyleBackColor = False
        '
        'optListarDescricao1
        '
        Me.optListarDescricao1.BackColor = System.Drawing.SystemColors.Control
        Me.optListarDescricao1.Checked = True
        Me.optListarDescricao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListarDescricao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListarDescricao1.HelpContextID = 2
        Me.optListarDescricao1.Location = New System.Drawing.Point(8, 45)
        Me.optListarDescricao1.Name = "optListarDescricao1"
        Me.optListarDescricao1.Size = New System.Drawing.Size(139, 18)
        Me.optListarDescricao1.TabIndex = 9
        Me.optListarDescricao1.TabStop = True
        Me.optListarDescricao1.Text = "Abreviado"
        Me.optListarDescricao1.UseVisualStyleBackColor = False
        '
        'frmRelatorioTCEROCM
        '
        Me.AcceptButton = Me.sbbButtonBar
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(470, 370)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.FraRodape)
        Me.Controls.Add(Me.FraUG)
        Me.Controls.Add(Me.FraPeriodo)
        Me.Controls.Add(Me.FraOrdenar)
        Me.Controls.Add(Me.ocxFrameDescricao)
        Me.HelpContextID = 993000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(525, 211)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioTCEROCM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Anexo TC-13 Relatório de Inventário do Almoxarifado"
        Me.FraRodape.ResumeLayout(False)
        CType(Me.mskTitularUn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCargoTitular, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskContador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCRC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraUG.ResumeLayout(False)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraPeriodo.ResumeLayout(False)
        CType(Me.mskDtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraOrdenar.ResumeLayout(False)
        Me.ocxFrameDescricao.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents FraRodape As SUControls.SUFrame
    Public WithEvents mskTitularUn As SUControls.SUMask
    Public WithEvents mskCargoTitular As SUControls.SUMask
    Public WithEvents mskContador As SUControls.SUMask
    Public WithEvents mskCRC As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents FraUG As SUControls.SUFrame
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents FraPeriodo As SUControls.SUFrame
    Public WithEvents mskDtInicial As SUControls.SUMask
    Public WithEvents mskDtFinal As SUControls.SUMask
    Public WithEvents FraOrdenar As SUControls.SUFrame
    Public WithEvents optOrdenar1 As SUControls.SUOptionButton
    Public WithEvents optOrdenar0 As SUControls.SUOptionButton
    Public WithEvents ocxFrameDescricao As SUControls.SUFrame
    Public WithEvents optListarDescricao0 As SUControls.SUOptionButton
    Public WithEvents optListarDescricao1 As SUControls.SUOptionButton

#End Region

End Class
