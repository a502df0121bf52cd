<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmRelatorioObras
    Inherits SUControls.SUForm

    Friend WithEvents Frame3D4 As SUControls.SUFrame
    Friend WithEvents chkBloqueados As SUControls.SUCheckBox
    Friend WithEvents chkNaoBloqueados As SUControls.SUCheckBox
    Friend WithEvents chkClasse As SUControls.SUCheckBox
    Friend WithEvents chkLocal As SUControls.SUCheckBox
    Friend WithEvents sbbButtonBar As SUControls.SUButtonBar
	Friend WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
	Friend WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Friend WithEvents mskcdClasseReduzido As SUControls.SUMask
    Friend WithEvents mskcdProduto As SUControls.SUMask
	Friend WithEvents lbldsClassificacao As SUControls.SULabel
	Friend WithEvents lbldaProduto As SUControls.SULabel
	Friend WithEvents Frame3D2 As SUControls.SUFrame
	Friend WithEvents optProdutoNumerico As SUControls.SUOptionButton
	Friend WithEvents optProdutoAlfabetico As SUControls.SUOptionButton

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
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
		Dim SUButtonBarButton200 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim SUButtonBarButton201 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioObras))
		Me.Frame3D4 = New SUControls.SUFrame
		Me.chkBloqueados = New SUControls.SUCheckBox
		Me.chkNaoBloqueados = New SUControls.SUCheckBox
		Me.chkClasse = New SUControls.SUCheckBox
		Me.chkLocal = New SUControls.SUCheckBox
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
        Me.Frame3D4.Controls.Add(Me.chkBloqueados)
        Me.Frame3D4.Controls.Add(Me.chkNaoBloqueados)
        Me.Frame3D4.Controls.Add(Me.chkClasse)
        Me.Frame3D4.Controls.Add(Me.chkLocal)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(226, 92)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(276, 102)
        Me.Frame3D4.TabIndex = 6
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listar"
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
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton200.AccessKey = "I"
        SUButtonBarButton200.Default = True
        SUButtonBarButton200.Text = "Imprime"
        SUButtonBarButton201.AccessKey = "L"
        SUButtonBarButton201.CausesValidation = False
        SUButtonBarButton201.Default = True
        SUButtonBarButton201.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton200)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton201)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(515, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.sudtInteger
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 1
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(22, 43)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.sumbsHorizontalVertical
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(160, 20)
        Me.mskcdClasseReduzido.TabIndex = 1
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Código:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.sudtInteger
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 2
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(54, 69)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.sumbsHorizontalVertical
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
        Me.lbldaProduto.Location = New System.Drawing.Point(177, 72)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(336, 13)
        Me.lbldaProduto.TabIndex = 4
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optProdutoNumerico)
        Me.Frame3D2.Controls.Add(Me.optProdutoAlfabetico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(22, 92)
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
        Me.optProdutoNumerico.Location = New System.Drawing.Point(13, 19)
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
        Me.optProdutoAlfabetico.Location = New System.Drawing.Point(14, 44)
        Me.optProdutoAlfabetico.Name = "optProdutoAlfabetico"
        Me.optProdutoAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optProdutoAlfabetico.TabIndex = 1
        Me.optProdutoAlfabetico.TabStop = True
        Me.optProdutoAlfabetico.Text = "Alfa&bético"
        Me.optProdutoAlfabetico.UseVisualStyleBackColor = False
        '
        'frmRelatorioObras
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(515, 200)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldaProduto)
        Me.HelpContextID = 401100300
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(258, 176)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioObras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Obras e Servicos"
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
