<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelFornecedorMaterial
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelFornecedorMaterial)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    'Substituições de Formulário substituem o Dispose para limpar a lista de componentes.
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

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SbbButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SbbButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelFornecedorMaterial))
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optMaterialNumerico = New SUControls.SUOptionButton
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.Frame3D5 = New SUControls.SUFrame
        Me.chkTipoProduto1 = New SUControls.SUCheckBox
        Me.chkTipoProduto0 = New SUControls.SUCheckBox
        Me.chkTipoProduto2 = New SUControls.SUCheckBox
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdProduto = New SUControls.SUMask
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldaProduto = New SUControls.SULabel
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(276, 39)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(197, 73)
        Me.Frame3D2.TabIndex = 2
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Ordem de Impressão do Produto"
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.HelpContextID = 403020003
        Me.optMaterialNumerico.Location = New System.Drawing.Point(20, 19)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(83, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "&Numérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.HelpContextID = 403020003
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(20, 40)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfa&bético"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Date
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 403020001
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(6, 117)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.e_All
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 3
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(261, 73)
        Me.Frame3D5.TabIndex = 1
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 403020005
        Me.chkTipoProduto1.Location = New System.Drawing.Point(20, 36)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(147, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 403020004
        Me.chkTipoProduto0.Location = New System.Drawing.Point(20, 20)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(165, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 403020006
        Me.chkTipoProduto2.Location = New System.Drawing.Point(20, 52)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(139, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBarButton1.AccessKey = "I"
        SbbButtonBarButton1.Default = True
        SbbButtonBarButton1.Text = "Imprime"
        SbbButtonBarButton2.AccessKey = "L"
        SbbButtonBarButton2.CausesValidation = False
        SbbButtonBarButton2.Default = True
        SbbButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(477, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Date
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 403020002
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(34, 143)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.e_All
        Me.mskcdProduto.Size = New System.Drawing.Size(124, 20)
        Me.mskcdProduto.TabIndex = 4
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(164, 120)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(307, 13)
        Me.lbldsClassificacao.TabIndex = 5
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(164, 147)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(306, 13)
        Me.lbldaProduto.TabIndex = 6
        '
        'frmRelFornecedorMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(477, 166)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldaProduto)
        Me.HelpContextID = 403020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(255, 214)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelFornecedorMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Fornecedor por Produto"
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaProduto As SUControls.SULabel
End Class
