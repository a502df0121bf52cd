<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioBens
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

    ' OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    ' Pode ser modificado usando o Windows Form Designer.  
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim ButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioBens))
        Me.Frame3D4 = New SUControls.SUFrame
        Me.chkLocal = New SUControls.SUCheckBox
        Me.chkClasse = New SUControls.SUCheckBox
        Me.chkNaoBloqueados = New SUControls.SUCheckBox
        Me.chkBloqueados = New SUControls.SUCheckBox
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.mskcdProduto = New SUControls.SUMask
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldaProduto = New SUControls.SULabel
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optProdutoNumerico = New SUControls.SUOptionButton
        Me.optProdutoAlfabetico = New SUControls.SUOptionButton
        Me.Frame3D4.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.chkLocal)
        Me.Frame3D4.Controls.Add(Me.chkClasse)
        Me.Frame3D4.Controls.Add(Me.chkNaoBloqueados)
        Me.Frame3D4.Controls.Add(Me.chkBloqueados)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(228, 94)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(276, 102)
        Me.Frame3D4.TabIndex = 6
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listar"
        '
        'chkLocal
        '
        Me.chkLocal.BackColor = System.Drawing.SystemColors.Control
        Me.chkLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocal.HelpContextID = 5
        Me.chkLocal.Location = New System.Drawing.Point(18, 40)
        Me.chkLocal.Name = "chkLocal"
        Me.chkLocal.Size = New System.Drawing.Size(120, 18)
        Me.chkLocal.TabIndex = 1
        Me.chkLocal.Text = "Órgao &exclusivo"
        Me.chkLocal.UseVisualStyleBackColor = False
        '
        'chkClasse
        '
        Me.chkClasse.BackColor = System.Drawing.SystemColors.Control
        Me.chkClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClasse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClasse.HelpContextID = 4
        Me.chkClasse.Location = New System.Drawing.Point(18, 20)
        Me.chkClasse.Name = "chkClasse"
        Me.chkClasse.Size = New System.Drawing.Size(75, 18)
        Me.chkClasse.TabIndex = 0
        Me.chkClasse.Text = "&Classe"
        Me.chkClasse.UseVisualStyleBackColor = False
        '
        'chkNaoBloqueados
        '
        Me.chkNaoBloqueados.BackColor = System.Drawing.SystemColors.Control
        Me.chkNaoBloqueados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNaoBloqueados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNaoBloqueados.Location = New System.Drawing.Point(18, 80)
        Me.chkNaoBloqueados.Name = "chkNaoBloqueados"
        Me.chkNaoBloqueados.Size = New System.Drawing.Size(193, 18)
        Me.chkNaoBloqueados.TabIndex = 3
        Me.chkNaoBloqueados.Text = "Produtos &Não Bloqueados"
        Me.chkNaoBloqueados.UseVisualStyleBackColor = False
        '
        'chkBloqueados
        '
        Me.chkBloqueados.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueados.Location = New System.Drawing.Point(18, 60)
        Me.chkBloqueados.Name = "chkBloqueados"
        Me.chkBloqueados.Size = New System.Drawing.Size(151, 18)
        Me.chkBloqueados.TabIndex = 2
        Me.chkBloqueados.Text = "Produto&s Bloqueados"
        Me.chkBloqueados.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        ButtonBarButton1.AccessKey = "I"
        ButtonBarButton1.Default = True
        ButtonBarButton1.Text = "Imprime"
        ButtonBarButton2.AccessKey = "L"
        ButtonBarButton2.CausesValidation = False
        ButtonBarButton2.Default = True
        ButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(ButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(ButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(512, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Inteiro
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 1
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(22, 43)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Never
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(160, 20)
        Me.mskcdClasseReduzido.TabIndex = 1
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Código:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Inteiro
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 2
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(54, 69)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.Never
        Me.mskcdProduto.Size = New System.Drawing.Size(120, 20)
        Me.mskcdProduto.TabIndex = 3
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(186, 47)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(326, 13)
        Me.lbldsClassificacao.TabIndex = 2
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(175, 75)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(338, 13)
        Me.lbldaProduto.TabIndex = 4
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optProdutoNumerico)
        Me.Frame3D2.Controls.Add(Me.optProdutoAlfabetico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(22, 95)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(192, 72)
        Me.Frame3D2.TabIndex = 5
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Produtos"
        '
        'optProdutoNumerico
        '
        Me.optProdutoNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optProdutoNumerico.Checked = True
        Me.optProdutoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optProdutoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProdutoNumerico.HelpContextID = 3
        Me.optProdutoNumerico.Location = New System.Drawing.Point(13, 18)
        Me.optProdutoNumerico.Name = "optProdutoNumerico"
        Me.optProdutoNumerico.Size = New System.Drawing.Size(86, 20)
        Me.optProdutoNumerico.TabIndex = 0
        Me.optProdutoNumerico.TabStop = True
        Me.optProdutoNumerico.Text = "&Numérico"
        Me.optProdutoNumerico.UseVisualStyleBackColor = False
        '
        'optProdutoAlfabetico
        '
        Me.optProdutoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optProdutoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optProdutoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProdutoAlfabetico.HelpContextID = 3
        Me.optProdutoAlfabetico.Location = New System.Drawing.Point(13, 40)
        Me.optProdutoAlfabetico.Name = "optProdutoAlfabetico"
        Me.optProdutoAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optProdutoAlfabetico.TabIndex = 1
        Me.optProdutoAlfabetico.TabStop = True
        Me.optProdutoAlfabetico.Text = "Alfa&bético"
        Me.optProdutoAlfabetico.UseVisualStyleBackColor = False
        '
        'frmRelatorioBens
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(512, 202)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldaProduto)
        Me.HelpContextID = 401100200
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(259, 414)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioBens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Bens Patrimoniais"
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents chkLocal As SUControls.SUCheckBox
    Public WithEvents chkClasse As SUControls.SUCheckBox
    Public WithEvents chkNaoBloqueados As SUControls.SUCheckBox
    Public WithEvents chkBloqueados As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton

    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaProduto As SUControls.SULabel
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optProdutoNumerico As SUControls.SUOptionButton
    Public WithEvents optProdutoAlfabetico As SUControls.SUOptionButton
End Class
