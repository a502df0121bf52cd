Imports VB = Microsoft.VisualBasic

Partial Class frmParametrosGerais
  Inherits SUControls.SUForm

  'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
  'Pode ser modificado usando o Windows Form Designer.
  'Não o modifique usando o editor de códigos.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart5()
    Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametrosGerais))
    Me.Line1.BorderColor = System.Drawing.Color.Gray
    Me.Line1.Container = Me.picPagina2
    Me.Line1.Name = "Line1"
    Me.Line1.Name6 = "Line1"
    Me.Line1.ParentForm = Me
    Me.Line1.X1 = 4860.0!
    Me.Line1.X2 = 4860.0!
    Me.Line1.Y1 = 120.0!
    Me.Line1.Y2 = 3940.0!
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
    SuButtonBarButton1.AccessKey = "G"
    SuButtonBarButton1.[Default] = True
    SuButtonBarButton1.Text = "Grava"
    SuButtonBarButton2.AccessKey = "R"
    SuButtonBarButton2.CausesValidation = False
    SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
    SuButtonBarButton2.Text = "Restaura"
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
    Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.KeyPreview = True
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(787, 39)
    Me.sbbButtonBar.TabIndex = 0
    ' 
    'SuFrame1
    ' 
    Me.SuFrame1.BackColor = System.Drawing.SystemColors.Control
    Me.SuFrame1.Controls.Add(Me.optImprimeNotaCompraAp)
    Me.SuFrame1.Controls.Add(Me.optNaoImprimeNotaCompraAp)
    Me.SuFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SuFrame1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SuFrame1.Location = New System.Drawing.Point(10, 246)
    Me.SuFrame1.Name = "SuFrame1"
    Me.SuFrame1.Size = New System.Drawing.Size(336, 42)
    Me.SuFrame1.TabIndex = 10
    Me.SuFrame1.TabStop = False
    Me.SuFrame1.Text = "Nota de Compra"
    ' 
    'optImprimeNotaCompraAp
    ' 
    Me.optImprimeNotaCompraAp.BackColor = System.Drawing.SystemColors.Control
    Me.optImprimeNotaCompraAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optImprimeNotaCompraAp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optImprimeNotaCompraAp.HelpContextID = 5
    Me.optImprimeNotaCompraAp.Location = New System.Drawing.Point(96, 18)
    Me.optImprimeNotaCompraAp.Name = "optImprimeNotaCompraAp"
    Me.optImprimeNotaCompraAp.Size = New System.Drawing.Size(117, 20)
    Me.optImprimeNotaCompraAp.TabIndex = 63
    Me.optImprimeNotaCompraAp.TabStop = True
    Me.optImprimeNotaCompraAp.Text = "Imprime"
    Me.optImprimeNotaCompraAp.UseVisualStyleBackColor = False
    ' 
    'optNaoImprimeNotaCompraAp
    ' 
    Me.optNaoImprimeNotaCompraAp.BackColor = System.Drawing.SystemColors.Control
    Me.optNaoImprimeNotaCompraAp.Checked = True
    Me.optNaoImprimeNotaCompraAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optNaoImprimeNotaCompraAp.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optNaoImprimeNotaCompraAp.HelpContextID = 5
    Me.optNaoImprimeNotaCompraAp.Location = New System.Drawing.Point(8, 18)
    Me.optNaoImprimeNotaCompraAp.Name = "optNaoImprimeNotaCompraAp"
    Me.optNaoImprimeNotaCompraAp.Size = New System.Drawing.Size(94, 20)
    Me.optNaoImprimeNotaCompraAp.TabIndex = 0
    Me.optNaoImprimeNotaCompraAp.TabStop = True
    Me.optNaoImprimeNotaCompraAp.Text = "Não Imprime"
    Me.optNaoImprimeNotaCompraAp.UseVisualStyleBackColor = False
    ' 
    'frmParametrosGerais
    ' 
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(787, 421)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.SSTab)
    Me.HelpContextID = 505000000
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(395, 240)
    Me.MaxButton = False
    Me.MDIChild = True
    Me.Name = "frmParametrosGerais"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Parâmetros Gerais"
    CType(Me.SSTab, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSTab.ResumeLayout(False)
    Me.SSTab_TabPage0.ResumeLayout(False)
    CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPagina1.ResumeLayout(False)
    Me.Frame3D2.ResumeLayout(False)
    CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Frame3D11.ResumeLayout(False)
    Me.Frame3D9.ResumeLayout(False)
    Me.Frame1.ResumeLayout(False)
    CType(Me.mskcdUF, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdPais, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Frame3D1.ResumeLayout(False)
    Me.Frame3D3.ResumeLayout(False)
    Me.fraNovoMaterial.ResumeLayout(False)
    CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSTab_TabPage1.ResumeLayout(False)
    CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPagina2.ResumeLayout(False)
    Me.picPagina2.PerformLayout()
    CType(Me.mskcdRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdRecibo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdDevRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdDevNota, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdTransferencia, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdPedido, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdAcerto, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdEtiquetaMaterial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdRequisicaoBens, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdRequisicaoObras, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdPedidoBens, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdPedidoObras, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskNotaRecebimento, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSTab_TabPage2.ResumeLayout(False)
    CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPagina3.ResumeLayout(False)
    Me.FraNumeracao2.ResumeLayout(False)
    CType(Me.trgNotaRecebimento, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskAno, System.ComponentModel.ISupportInitialize).EndInit()
    Me.FraNumeracao1.ResumeLayout(False)
    Me.Frame18.ResumeLayout(False)
    Me.Frame17.ResumeLayout(False)
    Me.Frame16.ResumeLayout(False)
    Me.Frame15.ResumeLayout(False)
    Me.Frame14.ResumeLayout(False)
    Me.Frame13.ResumeLayout(False)
    Me.Frame12.ResumeLayout(False)
    Me.SSTab_TabPage3.ResumeLayout(False)
    CType(Me.picPaginaImpressao, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPaginaImpressao.ResumeLayout(False)
    Me.Frame19.ResumeLayout(False)
    Me.Frame8.ResumeLayout(False)
    Me.Frame3.ResumeLayout(False)
    Me.Frame10.ResumeLayout(False)
    Me.Frame9.ResumeLayout(False)
    Me.Frame7.ResumeLayout(False)
    Me.Frame6.ResumeLayout(False)
    Me.Frame5.ResumeLayout(False)
    Me.Frame4.ResumeLayout(False)
    Me.Frame2.ResumeLayout(False)
    Me.SSTab_TabPage4.ResumeLayout(False)
    CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPagina4.ResumeLayout(False)
    Me.picPagina4.PerformLayout()
    Me.fraClassificacao.ResumeLayout(False)
    CType(Me.TxtConverteObras, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TxtConverteBens, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtConverteMat, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtObrasServico, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtBensPatr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtMaterialConsumo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraLocalFisico.ResumeLayout(False)
    CType(Me.TxtConverteLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraOrgaoRequisitante.ResumeLayout(False)
    CType(Me.TxtConverteOrgao, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtOrgao, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSTab_TabPage5.ResumeLayout(False)
    CType(Me.picPagina5, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPagina5.ResumeLayout(False)
    CType(Me.txtCNPJ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtEndereco, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtUF, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtEntidade, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSTab_TabPage6.ResumeLayout(False)
    CType(Me.picPagina6, System.ComponentModel.ISupportInitialize).EndInit()
    Me.picPagina6.ResumeLayout(False)
    Me.fraImportacao.ResumeLayout(False)
    Me.fraPastaArmazenamento.ResumeLayout(False)
    CType(Me.mskNFe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskNFSe, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSTab_TabPage7.ResumeLayout(False)
    Me.fraControleUsuarioOrgao.ResumeLayout(False)
    Me.Frame11.ResumeLayout(False)
    Me.FraSelecaoAutorizacaoCompra.ResumeLayout(False)
    Me.Frame20.ResumeLayout(False)
    CType(Me.Line1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SuFrame1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
