<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioFornecedor    
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim Button7 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim Button8 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioFornecedor))
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optFornecedorAlfabetico = New SUControls.SUOptionButton
        Me.optFornecedorNumerico = New SUControls.SUOptionButton
        Me.Frame3D1 = New SUControls.SUFrame
        Me.optNivelAnalitico = New SUControls.SUOptionButton
        Me.optNivelSintetico = New SUControls.SUOptionButton
        Me.mskcdFornecedorFinal = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdFornecedorInicial = New SUControls.SUMask
        Me.lbldsFornecedorFinal = New SUControls.SULabel
        Me.lbldsFornecedorInicial = New SUControls.SULabel
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdFornecedorFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedorInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optFornecedorAlfabetico)
        Me.Frame3D2.Controls.Add(Me.optFornecedorNumerico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(12, 104)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(228, 46)
        Me.Frame3D2.TabIndex = 4
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Classificação"
        '
        'optFornecedorAlfabetico
        '
        Me.optFornecedorAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optFornecedorAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFornecedorAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFornecedorAlfabetico.HelpContextID = 401110003
        Me.optFornecedorAlfabetico.Location = New System.Drawing.Point(102, 19)
        Me.optFornecedorAlfabetico.Name = "optFornecedorAlfabetico"
        Me.optFornecedorAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optFornecedorAlfabetico.TabIndex = 1
        Me.optFornecedorAlfabetico.TabStop = True
        Me.optFornecedorAlfabetico.Text = "Alfa&bética"
        Me.optFornecedorAlfabetico.UseVisualStyleBackColor = False
        '
        'optFornecedorNumerico
        '
        Me.optFornecedorNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optFornecedorNumerico.Checked = True
        Me.optFornecedorNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFornecedorNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFornecedorNumerico.HelpContextID = 401110003
        Me.optFornecedorNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optFornecedorNumerico.Name = "optFornecedorNumerico"
        Me.optFornecedorNumerico.Size = New System.Drawing.Size(82, 20)
        Me.optFornecedorNumerico.TabIndex = 0
        Me.optFornecedorNumerico.TabStop = True
        Me.optFornecedorNumerico.Text = "&Numérica"
        Me.optFornecedorNumerico.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optNivelAnalitico)
        Me.Frame3D1.Controls.Add(Me.optNivelSintetico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(248, 104)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(228, 46)
        Me.Frame3D1.TabIndex = 5
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Nível de detalhe"
        '
        'optNivelAnalitico
        '
        Me.optNivelAnalitico.BackColor = System.Drawing.SystemColors.Control
        Me.optNivelAnalitico.Checked = True
        Me.optNivelAnalitico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNivelAnalitico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNivelAnalitico.HelpContextID = 401110004
        Me.optNivelAnalitico.Location = New System.Drawing.Point(13, 19)
        Me.optNivelAnalitico.Name = "optNivelAnalitico"
        Me.optNivelAnalitico.Size = New System.Drawing.Size(83, 20)
        Me.optNivelAnalitico.TabIndex = 0
        Me.optNivelAnalitico.TabStop = True
        Me.optNivelAnalitico.Text = "Analíti&co"
        Me.optNivelAnalitico.UseVisualStyleBackColor = False
        '
        'optNivelSintetico
        '
        Me.optNivelSintetico.BackColor = System.Drawing.SystemColors.Control
        Me.optNivelSintetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNivelSintetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNivelSintetico.HelpContextID = 401110004
        Me.optNivelSintetico.Location = New System.Drawing.Point(102, 19)
        Me.optNivelSintetico.Name = "optNivelSintetico"
        Me.optNivelSintetico.Size = New System.Drawing.Size(88, 20)
        Me.optNivelSintetico.TabIndex = 1
        Me.optNivelSintetico.TabStop = True
        Me.optNivelSintetico.Text = "&Sintético"
        Me.optNivelSintetico.UseVisualStyleBackColor = False
        '
        'mskcdFornecedorFinal
        '
        Me.mskcdFornecedorFinal.Caption = "Fornecedor Final:"
        Me.mskcdFornecedorFinal.ConsiderNullAsZero = False
        Me.mskcdFornecedorFinal.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdFornecedorFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedorFinal.HelpButton = True
        Me.mskcdFornecedorFinal.HelpContextID = 401110002
        Me.mskcdFornecedorFinal.KeyPreview = True
        Me.mskcdFornecedorFinal.Location = New System.Drawing.Point(12, 75)
        Me.mskcdFornecedorFinal.Mask = "#####"
        Me.mskcdFornecedorFinal.Name = "mskcdFornecedorFinal"
        Me.mskcdFornecedorFinal.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdFornecedorFinal.Size = New System.Drawing.Size(152, 20)
        Me.mskcdFornecedorFinal.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        Button7.AccessKey = "I"
        Button7.[Default] = True
        Button7.Text = "Imprime"
        Button8.AccessKey = "L"
        Button8.CausesValidation = False
        Button8.[Default] = True
        Button8.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(Button7)
        Me.sbbButtonBar.Buttons.Add(Button8)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(484, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'mskcdFornecedorInicial
        '
        Me.mskcdFornecedorInicial.Caption = "Fornecedor Inicial:"
        Me.mskcdFornecedorInicial.ConsiderNullAsZero = False
        Me.mskcdFornecedorInicial.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdFornecedorInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedorInicial.HelpButton = True
        Me.mskcdFornecedorInicial.HelpContextID = 401110001
        Me.mskcdFornecedorInicial.KeyPreview = True
        Me.mskcdFornecedorInicial.Location = New System.Drawing.Point(8, 47)
        Me.mskcdFornecedorInicial.Mask = "#####"
        Me.mskcdFornecedorInicial.Name = "mskcdFornecedorInicial"
        Me.mskcdFornecedorInicial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdFornecedorInicial.Size = New System.Drawing.Size(156, 20)
        Me.mskcdFornecedorInicial.TabIndex = 0
        '
        'lbldsFornecedorFinal
        '
        Me.lbldsFornecedorFinal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsFornecedorFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsFornecedorFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsFornecedorFinal.Location = New System.Drawing.Point(168, 79)
        Me.lbldsFornecedorFinal.Name = "lbldsFornecedorFinal"
        Me.lbldsFornecedorFinal.Size = New System.Drawing.Size(309, 13)
        Me.lbldsFornecedorFinal.TabIndex = 3
        '
        'lbldsFornecedorInicial
        '
        Me.lbldsFornecedorInicial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsFornecedorInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsFornecedorInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsFornecedorInicial.Location = New System.Drawing.Point(168, 51)
        Me.lbldsFornecedorInicial.Name = "lbldsFornecedorInicial"
        Me.lbldsFornecedorInicial.Size = New System.Drawing.Size(309, 13)
        Me.lbldsFornecedorInicial.TabIndex = 1
        '
        'frmRelatorioFornecedor
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(484, 158)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.mskcdFornecedorFinal)
        Me.Controls.Add(Me.mskcdFornecedorInicial)
        Me.Controls.Add(Me.lbldsFornecedorFinal)
        Me.Controls.Add(Me.lbldsFornecedorInicial)
        Me.HelpContextID = 401110000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(241, 222)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioFornecedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Fornecedor"
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdFornecedorFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedorInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optFornecedorAlfabetico As SUControls.SUOptionButton
    Public WithEvents optFornecedorNumerico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optNivelAnalitico As SUControls.SUOptionButton
    Public WithEvents optNivelSintetico As SUControls.SUOptionButton
    Public WithEvents mskcdFornecedorFinal As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskcdFornecedorInicial As SUControls.SUMask
    Public WithEvents lbldsFornecedorFinal As SUControls.SULabel
    Public WithEvents lbldsFornecedorInicial As SUControls.SULabel
#End Region
End Class
