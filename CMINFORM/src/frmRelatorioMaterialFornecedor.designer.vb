<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRelatorioMaterialFornecedor
    Inherits SUControls.SUForm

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
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioMaterialFornecedor))
        Me.chkTotal = New SUControls.SUCheckBox()
        Me.mskDtFinal = New SUControls.SUMask()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Panel3D1 = New SUControls.SUPictureBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
        Me.optMaterialNumerico = New SUControls.SUOptionButton()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optFornecedorNumerico = New SUControls.SUOptionButton()
        Me.optFornecedorAlfabetico = New SUControls.SUOptionButton()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.mskcdFornecedorFinal = New SUControls.SUMask()
        Me.mskcdFornecedorInicial = New SUControls.SUMask()
        CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedorFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedorInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkTotal
        '
        Me.chkTotal.BackColor = System.Drawing.SystemColors.Control
        Me.chkTotal.Checked = True
        Me.chkTotal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTotal.HelpContextID = 403010011
        Me.chkTotal.Location = New System.Drawing.Point(364, 171)
        Me.chkTotal.Name = "chkTotal"
        Me.chkTotal.Size = New System.Drawing.Size(109, 18)
        Me.chkTotal.TabIndex = 7
        Me.chkTotal.Text = "Li&star Totais"
        Me.chkTotal.UseVisualStyleBackColor = False
        '
        'mskDtFinal
        '
        Me.mskDtFinal.Caption = "Até:"
        Me.mskDtFinal.ConsiderNullAsZero = False
        Me.mskDtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskDtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtFinal.HelpContextID = 403010010
        Me.mskDtFinal.KeyPreview = True
        Me.mskDtFinal.Location = New System.Drawing.Point(188, 167)
        Me.mskDtFinal.Mask = "DD/MM/YYYY"
        Me.mskDtFinal.Name = "mskDtFinal"
        Me.mskDtFinal.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskDtFinal.Size = New System.Drawing.Size(107, 20)
        Me.mskDtFinal.TabIndex = 6
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 37)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(473, 45)
        Me.Frame3D5.TabIndex = 1
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 403010007
        Me.chkTipoProduto2.Location = New System.Drawing.Point(332, 20)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(128, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "&Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 403010005
        Me.chkTipoProduto0.Location = New System.Drawing.Point(8, 20)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(157, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "Ma&teriais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 403010006
        Me.chkTipoProduto1.Location = New System.Drawing.Point(176, 20)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "Bens &Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "I"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Imprime"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(482, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.Panel3D1.Controls.Add(Me.Frame3D2)
        Me.Panel3D1.Controls.Add(Me.Frame3D1)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(8, 195)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(474, 82)
        Me.Panel3D1.TabIndex = 8
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(236, 20)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(229, 53)
        Me.Frame3D2.TabIndex = 1
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Produto"
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.HelpContextID = 403010004
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(102, 19)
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
        Me.optMaterialNumerico.HelpContextID = 403010004
        Me.optMaterialNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(83, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "Nu&mérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optFornecedorNumerico)
        Me.Frame3D1.Controls.Add(Me.optFornecedorAlfabetico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(8, 19)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(221, 54)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Fornecedor"
        '
        'optFornecedorNumerico
        '
        Me.optFornecedorNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optFornecedorNumerico.Checked = True
        Me.optFornecedorNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFornecedorNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFornecedorNumerico.HelpContextID = 403010003
        Me.optFornecedorNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optFornecedorNumerico.Name = "optFornecedorNumerico"
        Me.optFornecedorNumerico.Size = New System.Drawing.Size(86, 20)
        Me.optFornecedorNumerico.TabIndex = 0
        Me.optFornecedorNumerico.TabStop = True
        Me.optFornecedorNumerico.Text = "&Numérico"
        Me.optFornecedorNumerico.UseVisualStyleBackColor = False
        '
        'optFornecedorAlfabetico
        '
        Me.optFornecedorAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optFornecedorAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFornecedorAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFornecedorAlfabetico.HelpContextID = 403010003
        Me.optFornecedorAlfabetico.Location = New System.Drawing.Point(109, 18)
        Me.optFornecedorAlfabetico.Name = "optFornecedorAlfabetico"
        Me.optFornecedorAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optFornecedorAlfabetico.TabIndex = 1
        Me.optFornecedorAlfabetico.TabStop = True
        Me.optFornecedorAlfabetico.Text = "Alfa&bético"
        Me.optFornecedorAlfabetico.UseVisualStyleBackColor = False
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "Período:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 403010009
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(48, 167)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskdtInicial.Size = New System.Drawing.Size(133, 20)
        Me.mskdtInicial.TabIndex = 5
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdProduto.DescriptionLength = 25
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 403010008
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(52, 140)
        Me.mskcdProduto.Mask = "#####"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdProduto.Size = New System.Drawing.Size(400, 20)
        Me.mskcdProduto.TabIndex = 4
        '
        'mskcdFornecedorFinal
        '
        Me.mskcdFornecedorFinal.Caption = "Fornecedor Final:"
        Me.mskcdFornecedorFinal.ConsiderNullAsZero = False
        Me.mskcdFornecedorFinal.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdFornecedorFinal.DescriptionLength = 25
        Me.mskcdFornecedorFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedorFinal.HelpButton = True
        Me.mskcdFornecedorFinal.HelpContextID = 403010002
        Me.mskcdFornecedorFinal.KeyPreview = True
        Me.mskcdFornecedorFinal.Location = New System.Drawing.Point(8, 114)
        Me.mskcdFornecedorFinal.Mask = "#####"
        Me.mskcdFornecedorFinal.Name = "mskcdFornecedorFinal"
        Me.mskcdFornecedorFinal.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdFornecedorFinal.Size = New System.Drawing.Size(444, 20)
        Me.mskcdFornecedorFinal.TabIndex = 3
        '
        'mskcdFornecedorInicial
        '
        Me.mskcdFornecedorInicial.Caption = "Fornecedor Inicial:"
        Me.mskcdFornecedorInicial.ConsiderNullAsZero = False
        Me.mskcdFornecedorInicial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdFornecedorInicial.DescriptionLength = 25
        Me.mskcdFornecedorInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedorInicial.HelpButton = True
        Me.mskcdFornecedorInicial.HelpContextID = 403010001
        Me.mskcdFornecedorInicial.KeyPreview = True
        Me.mskcdFornecedorInicial.Location = New System.Drawing.Point(4, 87)
        Me.mskcdFornecedorInicial.Mask = "#####"
        Me.mskcdFornecedorInicial.Name = "mskcdFornecedorInicial"
        Me.mskcdFornecedorInicial.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdFornecedorInicial.Size = New System.Drawing.Size(448, 20)
        Me.mskcdFornecedorInicial.TabIndex = 2
        '
        'frmRelatorioMaterialFornecedor
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(482, 282)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkTotal)
        Me.Controls.Add(Me.mskDtFinal)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.mskdtInicial)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.mskcdFornecedorFinal)
        Me.Controls.Add(Me.mskcdFornecedorInicial)
        Me.HelpContextID = 403010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(517, 240)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioMaterialFornecedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Produto por Fornecedor"
        CType(Me.mskDtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedorFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedorInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkTotal As SUControls.SUCheckBox
    Public WithEvents mskDtFinal As SUControls.SUMask
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optFornecedorNumerico As SUControls.SUOptionButton
    Public WithEvents optFornecedorAlfabetico As SUControls.SUOptionButton
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents mskcdFornecedorFinal As SUControls.SUMask
    Public WithEvents mskcdFornecedorInicial As SUControls.SUMask
End Class
