Imports SUControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelBaixaInservivel
    Inherits SUControls.SUForm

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
        Me.components = New System.ComponentModel.Container
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdUnidadeGestora = New SUControls.SUMask
        Me.FramePeriodo = New SUControls.SUFrame
        Me.mskdtInicial = New SUControls.SUMask
        Me.mskdtFinal = New SUControls.SUMask
        Me.mskCdMaterial = New SUControls.SUMask
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.fraNivelDetalhe = New SUControls.SUFrame
        Me.optAnalitico = New SUControls.SUOptionButton
        Me.optSintetico = New SUControls.SUOptionButton
        Me.fraAgrupa = New SUControls.SUFrame
        Me.optMaterial = New SUControls.SUOptionButton
        Me.optAlmoxarifado = New SUControls.SUOptionButton
        Me.optClassificacao = New SUControls.SUOptionButton
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FramePeriodo.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNivelDetalhe.SuspendLayout()
        Me.fraAgrupa.SuspendLayout()
        Me.SuspendLayout()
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(472, 39)
        Me.sbbButtonBar.TabIndex = 14
        '
        'mskcdUnidadeGestora
        '
        Me.mskcdUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskcdUnidadeGestora.ConsiderNullAsZero = False
        Me.mskcdUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdUnidadeGestora.DescriptionLength = 25
        Me.mskcdUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUnidadeGestora.HelpButton = True
        Me.mskcdUnidadeGestora.KeyPreview = True
        Me.mskcdUnidadeGestora.Location = New System.Drawing.Point(34, 46)
        Me.mskcdUnidadeGestora.Mask = "0000"
        Me.mskcdUnidadeGestora.Name = "mskcdUnidadeGestora"
        Me.mskcdUnidadeGestora.Size = New System.Drawing.Size(431, 20)
        Me.mskcdUnidadeGestora.TabIndex = 0
        '
        'FramePeriodo
        '
        Me.FramePeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.FramePeriodo.Controls.Add(Me.mskdtInicial)
        Me.FramePeriodo.Controls.Add(Me.mskdtFinal)
        Me.FramePeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FramePeriodo.Location = New System.Drawing.Point(50, 158)
        Me.FramePeriodo.Name = "FramePeriodo"
        Me.FramePeriodo.Size = New System.Drawing.Size(345, 45)
        Me.FramePeriodo.TabIndex = 4
        Me.FramePeriodo.TabStop = False
        Me.FramePeriodo.Text = "Período"
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 5
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(28, 17)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 5
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 6
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(190, 17)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 6
        '
        'mskCdMaterial
        '
        Me.mskCdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskCdMaterial.Caption = "Código Material:"
        Me.mskCdMaterial.ConsiderNullAsZero = False
        Me.mskCdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskCdMaterial.DescriptionLength = 23
        Me.mskCdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdMaterial.HelpButton = True
        Me.mskCdMaterial.HelpContextID = 4
        Me.mskCdMaterial.KeyPreview = True
        Me.mskCdMaterial.Location = New System.Drawing.Point(42, 130)
        Me.mskCdMaterial.Mask = "######"
        Me.mskCdMaterial.Name = "mskCdMaterial"
        Me.mskCdMaterial.Size = New System.Drawing.Size(423, 20)
        Me.mskCdMaterial.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Código do Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 25
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(2, 74)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(462, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdClasseReduzido.DescriptionLength = 23
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 3
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(50, 102)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Right
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(415, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'fraNivelDetalhe
        '
        Me.fraNivelDetalhe.BackColor = System.Drawing.SystemColors.Control
        Me.fraNivelDetalhe.Controls.Add(Me.optAnalitico)
        Me.fraNivelDetalhe.Controls.Add(Me.optSintetico)
        Me.fraNivelDetalhe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraNivelDetalhe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNivelDetalhe.Location = New System.Drawing.Point(16, 212)
        Me.fraNivelDetalhe.Name = "fraNivelDetalhe"
        Me.fraNivelDetalhe.Size = New System.Drawing.Size(164, 48)
        Me.fraNivelDetalhe.TabIndex = 7
        Me.fraNivelDetalhe.TabStop = False
        Me.fraNivelDetalhe.Text = "Nível de Detalhe"
        '
        'optAnalitico
        '
        Me.optAnalitico.BackColor = System.Drawing.SystemColors.Control
        Me.optAnalitico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnalitico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAnalitico.HelpContextID = 8
        Me.optAnalitico.Location = New System.Drawing.Point(76, 19)
        Me.optAnalitico.Name = "optAnalitico"
        Me.optAnalitico.Size = New System.Drawing.Size(85, 20)
        Me.optAnalitico.TabIndex = 9
        Me.optAnalitico.TabStop = True
        Me.optAnalitico.Text = "Analític&o"
        Me.optAnalitico.UseVisualStyleBackColor = False
        '
        'optSintetico
        '
        Me.optSintetico.BackColor = System.Drawing.SystemColors.Control
        Me.optSintetico.Checked = True
        Me.optSintetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSintetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSintetico.HelpContextID = 8
        Me.optSintetico.Location = New System.Drawing.Point(4, 19)
        Me.optSintetico.Name = "optSintetico"
        Me.optSintetico.Size = New System.Drawing.Size(75, 20)
        Me.optSintetico.TabIndex = 8
        Me.optSintetico.TabStop = True
        Me.optSintetico.Text = "&Sintético"
        Me.optSintetico.UseVisualStyleBackColor = False
        '
        'fraAgrupa
        '
        Me.fraAgrupa.BackColor = System.Drawing.SystemColors.Control
        Me.fraAgrupa.Controls.Add(Me.optMaterial)
        Me.fraAgrupa.Controls.Add(Me.optAlmoxarifado)
        Me.fraAgrupa.Controls.Add(Me.optClassificacao)
        Me.fraAgrupa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAgrupa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAgrupa.Location = New System.Drawing.Point(188, 212)
        Me.fraAgrupa.Name = "fraAgrupa"
        Me.fraAgrupa.Size = New System.Drawing.Size(270, 48)
        Me.fraAgrupa.TabIndex = 10
        Me.fraAgrupa.TabStop = False
        Me.fraAgrupa.Text = "Agrupar Por"
        '
        'optMaterial
        '
        Me.optMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterial.HelpContextID = 8
        Me.optMaterial.Location = New System.Drawing.Point(195, 20)
        Me.optMaterial.Name = "optMaterial"
        Me.optMaterial.Size = New System.Drawing.Size(69, 20)
        Me.optMaterial.TabIndex = 13
        Me.optMaterial.TabStop = True
        Me.optMaterial.Text = "Material"
        Me.optMaterial.UseVisualStyleBackColor = False
        '
        'optAlmoxarifado
        '
        Me.optAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifado.Checked = True
        Me.optAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifado.HelpContextID = 8
        Me.optAlmoxarifado.Location = New System.Drawing.Point(4, 19)
        Me.optAlmoxarifado.Name = "optAlmoxarifado"
        Me.optAlmoxarifado.Size = New System.Drawing.Size(85, 20)
        Me.optAlmoxarifado.TabIndex = 11
        Me.optAlmoxarifado.TabStop = True
        Me.optAlmoxarifado.Text = "Almoxarifado"
        Me.optAlmoxarifado.UseVisualStyleBackColor = False
        '
        'optClassificacao
        '
        Me.optClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.optClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optClassificacao.HelpContextID = 8
        Me.optClassificacao.Location = New System.Drawing.Point(97, 19)
        Me.optClassificacao.Name = "optClassificacao"
        Me.optClassificacao.Size = New System.Drawing.Size(92, 20)
        Me.optClassificacao.TabIndex = 12
        Me.optClassificacao.TabStop = True
        Me.optClassificacao.Text = "Classificação"
        Me.optClassificacao.UseVisualStyleBackColor = False
        '
        'frmRelBaixaInservivel
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(472, 272)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdUnidadeGestora)
        Me.Controls.Add(Me.FramePeriodo)
        Me.Controls.Add(Me.mskCdMaterial)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.fraNivelDetalhe)
        Me.Controls.Add(Me.fraAgrupa)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(253, 225)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelBaixaInservivel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Baixa de Inservível"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FramePeriodo.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNivelDetalhe.ResumeLayout(False)
        Me.fraAgrupa.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents sbbButtonBar As SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUButtonBarButton
    Public WithEvents mskcdUnidadeGestora As SUMask
    Public WithEvents FramePeriodo As SUFrame
    Public WithEvents mskdtInicial As SUMask
    Public WithEvents mskdtFinal As SUMask
    Public WithEvents mskCdMaterial As SUMask
    Public WithEvents mskcdAlmoxarifado As SUMask
    Public WithEvents mskcdClasseReduzido As SUMask
    Public WithEvents fraNivelDetalhe As SUFrame
    Public WithEvents optAnalitico As SUOptionButton
    Public WithEvents optSintetico As SUOptionButton
    Public WithEvents fraAgrupa As SUFrame
    Public WithEvents optMaterial As SUOptionButton
    Public WithEvents optAlmoxarifado As SUOptionButton
    Public WithEvents optClassificacao As SUOptionButton
End Class
