<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioTceRJ21
    Inherits SUControls.SUForm

#Region " Código gerado pelo Windows Form Designer "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        MyBase.ObjectIsInitializing = True
        ' Chamada necessária para o Windows Form Designer.
        InitializeComponent()
        MyBase.ObjectIsInitializing = False

    End Sub

    '---------------------------------------------------------------
    '---------------------------------------------------------------
    'OBSERVAÇÕES IMPORTANTES:
    ' Este procedimento de descarregamento de formulário é necessário pelo Windows Form Designer.
    ' Utilize "Form Editor" (Editor de Formulário) ou "Source Code" (Código-fonte) para modificar este
    ' procedimento no Windows Form Designer. Não o modifique no editor de códigos de procedimento.
    '---------------------------------------------------------------
    '---------------------------------------------------------------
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
    ' O Windows Form Designer é necessário para este formulário do Windows Form.
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o código a seguir é exigido pelo Windows Form Designer.
    'Para alterar as configurações dele, utilize o Windows Form Designer.  
    'Não utilize o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim s1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim s2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.FraMaterial = New SUControls.SUFrame()
        Me.OptMatPermanente = New SUControls.SUOptionButton()
        Me.OptMatConsumo = New SUControls.SUOptionButton()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.FraMaterial.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FraMaterial
        '
        Me.FraMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.FraMaterial.Controls.Add(Me.OptMatPermanente)
        Me.FraMaterial.Controls.Add(Me.OptMatConsumo)
        Me.FraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraMaterial.Location = New System.Drawing.Point(94, 125)
        Me.FraMaterial.Name = "FraMaterial"
        Me.FraMaterial.Size = New System.Drawing.Size(361, 45)
        Me.FraMaterial.TabIndex = 9
        Me.FraMaterial.TabStop = False
        Me.FraMaterial.Text = "Tipo de Produto"
        '
        'OptMatPermanente
        '
        Me.OptMatPermanente.BackColor = System.Drawing.SystemColors.Control
        Me.OptMatPermanente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMatPermanente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptMatPermanente.Location = New System.Drawing.Point(210, 16)
        Me.OptMatPermanente.Name = "OptMatPermanente"
        Me.OptMatPermanente.Size = New System.Drawing.Size(159, 21)
        Me.OptMatPermanente.TabIndex = 7
        Me.OptMatPermanente.Text = "Material &Permanente"
        Me.OptMatPermanente.UseVisualStyleBackColor = False
        '
        'OptMatConsumo
        '
        Me.OptMatConsumo.BackColor = System.Drawing.SystemColors.Control
        Me.OptMatConsumo.Checked = True
        Me.OptMatConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMatConsumo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptMatConsumo.Location = New System.Drawing.Point(30, 16)
        Me.OptMatConsumo.Name = "OptMatConsumo"
        Me.OptMatConsumo.Size = New System.Drawing.Size(159, 21)
        Me.OptMatConsumo.TabIndex = 6
        Me.OptMatConsumo.TabStop = True
        Me.OptMatConsumo.Text = "Material de &Consumo"
        Me.OptMatConsumo.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        s1.AccessKey = "I"
        s1.Default = True
        s1.Text = "Imprime"
        s2.AccessKey = "L"
        s2.CausesValidation = False
        s2.Default = True
        s2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(s1)
        Me.sbbButtonBar.Buttons.Add(s2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(535, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.sumaCenter
        Me.mskcdAlmoxarifado.Caption = "Código do Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.sudtNumericDigits
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(12, 97)
        Me.mskcdAlmoxarifado.Mask = "###0"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.sumaNone
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(517, 20)
        Me.mskcdAlmoxarifado.TabIndex = 5
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.sumaCenter
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.sudtNumericDigits
        Me.mskUnidadeGestora.DescriptionLength = 22
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(44, 71)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(398, 20)
        Me.mskUnidadeGestora.TabIndex = 3
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Data Final:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 1
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(231, 46)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.sumaNone
        Me.mskdtFim.Size = New System.Drawing.Size(139, 20)
        Me.mskdtFim.TabIndex = 2
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "Data Inicial:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(72, 46)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.sumaNone
        Me.mskdtInicial.Size = New System.Drawing.Size(146, 20)
        Me.mskdtInicial.TabIndex = 1
        '
        'frmRelatorioTceRJ21
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(535, 182)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.FraMaterial)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.mskdtFim)
        Me.Controls.Add(Me.mskdtInicial)
        Me.HelpContextID = 412010000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(292, 391)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioTceRJ21"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Modelo 21 TCE/RJ"
        Me.FraMaterial.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents FraMaterial As SUControls.SUFrame
    Public WithEvents OptMatPermanente As SUControls.SUOptionButton
    Public WithEvents OptMatConsumo As SUControls.SUOptionButton
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
#End Region
End Class
