Partial Class frmParametrosGerais
    Inherits SUControls.SUForm

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.Frame13.Controls.Add(Me.optDevRequisicaoAno)
        Me.Frame13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(148, 40)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Size = New System.Drawing.Size(137, 29)
        Me.Frame13.TabIndex = 1
        Me.Frame13.TabStop = False
        '
        'optDevRequisicaoGeral
        '
        Me.optDevRequisicaoGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optDevRequisicaoGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDevRequisicaoGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDevRequisicaoGeral.HelpContextID = 5
        Me.optDevRequisicaoGeral.Location = New System.Drawing.Point(4, 10)
        Me.optDevRequisicaoGeral.Name = "optDevRequisicaoGeral"
        Me.optDevRequisicaoGeral.Size = New System.Drawing.Size(53, 15)
        Me.optDevRequisicaoGeral.TabIndex = 1
        Me.optDevRequisicaoGeral.TabStop = True
        Me.optDevRequisicaoGeral.Text = "Geral"
        Me.optDevRequisicaoGeral.UseVisualStyleBackColor = False
        '
        'optDevRequisicaoAno
        '
        Me.optDevRequisicaoAno.BackColor = System.Drawing.SystemColors.Control
        Me.optDevRequisicaoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDevRequisicaoAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDevRequisicaoAno.HelpContextID = 5
        Me.optDevRequisicaoAno.Location = New System.Drawing.Point(66, 10)
        Me.optDevRequisicaoAno.Name = "optDevRequisicaoAno"
        Me.optDevRequisicaoAno.Size = New System.Drawing.Size(62, 16)
        Me.optDevRequisicaoAno.TabIndex = 37
        Me.optDevRequisicaoAno.TabStop = True
        Me.optDevRequisicaoAno.Text = "Por ano"
        Me.optDevRequisicaoAno.UseVisualStyleBackColor = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame12.Controls.Add(Me.optRequisicaoAno)
        Me.Frame12.Controls.Add(Me.optRequisicaoGeral)
        Me.Frame12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(148, 8)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Size = New System.Drawing.Size(137, 29)
        Me.Frame12.TabIndex = 0
        Me.Frame12.TabStop = False
        '
        'optRequisicaoAno
        '
        Me.optRequisicaoAno.BackColor = System.Drawing.SystemColors.Control
        Me.optRequisicaoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRequisicaoAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRequisicaoAno.HelpContextID = 5
        Me.optRequisicaoAno.Location = New System.Drawing.Point(65, 10)
        Me.optRequisicaoAno.Name = "optRequisicaoAno"
        Me.optRequisicaoAno.Size = New System.Drawing.Size(67, 16)
        Me.optRequisicaoAno.TabIndex = 35
        Me.optRequisicaoAno.TabStop = True
        Me.optRequisicaoAno.Text = "Por ano"
        Me.optRequisicaoAno.UseVisualStyleBackColor = False
        '
        'optRequisicaoGeral
        '
        Me.optRequisicaoGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optRequisicaoGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRequisicaoGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRequisicaoGeral.HelpContextID = 5
        Me.optRequisicaoGeral.Location = New System.Drawing.Point(4, 10)
        Me.optRequisicaoGeral.Name = "optRequisicaoGeral"
        Me.optRequisicaoGeral.Size = New System.Drawing.Size(50, 16)
        Me.optRequisicaoGeral.TabIndex = 0
        Me.optRequisicaoGeral.TabStop = True
        Me.optRequisicaoGeral.Text = "Geral"
        Me.optRequisicaoGeral.UseVisualStyleBackColor = False
        '
        'lblTransferencia
        '
        Me.lblTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.lblTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTransferencia.Location = New System.Drawing.Point(68, 220)
        Me.lblTransferencia.Name = "lblTransferencia"
        Me.lblTransferencia.Size = New System.Drawing.Size(75, 13)
        Me.lblTransferencia.TabIndex = 151
        Me.lblTransferencia.Text = "Transferência:"
        '
        'lblPedidoCompra
        '
        Me.lblPedidoCompra.BackColor = System.Drawing.SystemColors.Control
        Me.lblPedidoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPedidoCompra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPedidoCompra.Location = New System.Drawing.Point(47, 187)
        Me.lblPedidoCompra.Name = "lblPedidoCompra"
        Me.lblPedidoCompra.Size = New System.Drawing.Size(99, 13)
        Me.lblPedidoCompra.TabIndex = 150
        Me.lblPedidoCompra.Text = "Pedido de Compra:"
        '
        'lblReciboEntrega
        '
        Me.lblReciboEntrega.BackColor = System.Drawing.SystemColors.Control
        Me.lblReciboEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReciboEntrega.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReciboEntrega.Location = New System.Drawing.Point(44, 149)
        Me.lblReciboEntrega.Name = "lblReciboEntrega"
        Me.lblReciboEntrega.Size = New System.Drawing.Size(102, 13)
        Me.lblReciboEntrega.TabIndex = 149
        Me.lblReciboEntrega.Text = "Recibo de Entrega:"
        '
        'lblAcertoInventario
        '
        Me.lblAcertoInventario.BackColor = System.Drawing.SystemColors.Control
        Me.lblAcertoInventario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAcertoInventario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAcertoInventario.Location = New System.Drawing.Point(37, 120)
        Me.lblAcertoInventario.Name = "lblAcertoInventario"
        Me.lblAcertoInventario.Size = New System.Drawing.Size(109, 13)
        Me.lblAcertoInventario.TabIndex = 148
        Me.lblAcertoInventario.Text = "Acerto do Inventário:"
        '
        'lblDevolucaoNota
        '
        Me.lblDevolucaoNota.BackColor = System.Drawing.SystemColors.Control
        Me.lblDevolucaoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevolucaoNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDevolucaoNota.Location = New System.Drawing.Point(40, 87)
        Me.lblDevolucaoNota.Name = "lblDevolucaoNota"
        Me.lblDevolucaoNota.Size = New System.Drawing.Size(104, 13)
        Me.lblDevolucaoNota.TabIndex = 147
        Me.lblDevolucaoNota.Text = "Devolução da Nota:"
        '
        'lblDevolucaoRequisicao
        '
        Me.lblDevolucaoRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.lblDevolucaoRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevolucaoRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDevolucaoRequisicao.Location = New System.Drawing.Point(10, 53)
        Me.lblDevolucaoRequisicao.Name = "lblDevolucaoRequisicao"
        Me.lblDevolucaoRequisicao.Size = New System.Drawing.Size(139, 13)
        Me.lblDevolucaoRequisicao.TabIndex = 146
        Me.lblDevolucaoRequisicao.Text = "Devolução da Requisição:"
        '
        'lblRequisicao
        '
        Me.lblRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.lblRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRequisicao.Location = New System.Drawing.Point(79, 20)
        Me.lblRequisicao.Name = "lblRequisicao"
        Me.lblRequisicao.Size = New System.Drawing.Size(66, 13)
        Me.lblRequisicao.TabIndex = 145
        Me.lblRequisicao.Text = "Requisição:"
        '
        'SSTab_TabPage3
        '
        Me.SSTab_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage3.Controls.Add(Me.SuTabAssist3)
        Me.SSTab_TabPage3.Controls.Add(Me.picPaginaImpressao)
        Me.SSTab_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.SSTab_TabPage3.Name = "SSTab_TabPage3"
        Me.SSTab_TabPage3.Size = New System.Drawing.Size(732, 341)
        Me.SSTab_TabPage3.TabIndex = 3
        Me.SSTab_TabPage3.Text = "Impressão"
        '
        'SuTabAssist3
        '
        Me.SuTabAssist3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SuTabAssist3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuTabAssist3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuTabAssist3.Location = New System.Drawing.Point(587, 259)
        Me.SuTabAssist3.Name = "SuTabAssist3"
        Me.SuTabAssist3.Size = New System.Drawing.Size(52, 13)
        Me.SuTabAssist3.TabIndex = 1
        Me.SuTabAssist3.TabObject = "SSTab"
        Me.SuTabAssist3.TabPage = CType(3, Short)
        '
        'picPaginaImpressao
        '
        Me.picPaginaImpressao.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaImpressao.BorderStyle = VBLibrary.VB6BorderStyleConstants.FixedSingle
        Me.picPaginaImpressao.Controls.Add(Me.SuFrame1)
        Me.picPaginaImpressao.Controls.Add(Me.Frame19)
        Me.picPaginaImpressao.Controls.Add(Me.Frame8)
        Me.picPaginaImpressao.Controls.Add(Me.Frame3)
        Me.picPaginaImpressao.Controls.Add(Me.Frame10)
        Me.picPaginaImpressao.Controls.Add(Me.Frame9)
        Me.picPaginaImpressao.Controls.Add(Me.Frame7)
        Me.picPaginaImpressao.Controls.Add(Me.Frame6)
        Me.picPaginaImpressao.Controls.Add(Me.Frame5)
        Me.picPaginaImpressao.Controls.Add(Me.Frame4)
        Me.picPaginaImpressao.Controls.Add(Me.Frame2)
        Me.picPaginaImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaImpressao.ForeColor = System.Drawing.SystemColors.Control
        Me.picPaginaImpressao.Location = New System.Drawing.Point(7, 16)
        Me.picPaginaImpressao.Name = "picPaginaImpressao"
        Me.picPaginaImpressao.Size = New System.Drawing.Size(687, 298)
        Me.picPaginaImpressao.TabIndex = 0
        '
        'Frame19
        '
        Me.Frame19.BackColor = System.Drawing.SystemColors.Control
        Me.Frame19.Controls.Add(Me.optFormataNotaRecebimento)
        Me.Frame19.Controls.Add(Me.optImprimeNotaRecebimento)
        Me.Frame19.Controls.Add(Me.optNaoImprimeNotaRecebimento)
        Me.Frame19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame19.Location = New System.Drawing.Point(350, 202)
        Me.Frame19.Name = "Frame19"
        Me.Frame19.Size = New System.Drawing.Size(331, 42)
        Me.Frame19.TabIndex = 9
        Me.Frame19.TabStop = False
        Me.Frame19.Text = "Nota de Recebimento"
        '
        'optFormataNotaRecebimento
        '
        Me.optFormataNotaRecebimento.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataNotaRecebimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataNotaRecebimento.HelpContextID = 5
        Me.optFormataNotaRecebimento.Location = New System.Drawing.Point(207, 16)
        Me.optFormataNotaRecebimento.Name = "optFormataNotaRecebimento"
        Me.optFormataNotaRecebimento.Size = New System.Drawing.Size(121, 20)
        Me.optFormataNotaRecebimento.TabIndex = 79
        Me.optFormataNotaRecebimento.TabStop = True
        Me.optFormataNotaRecebimento.Text = "Formata Documento"
        Me.optFormataNotaRecebimento.UseVisualStyleBackColor = False
        '
        'optImprimeNotaRecebimento
        '
        Me.optImprimeNotaRecebimento.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeNotaRecebimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeNotaRecebimento.HelpContextID = 5
        Me.optImprimeNotaRecebimento.Location = New System.Drawing.Point(96, 16)
        Me.optImprimeNotaRecebimento.Name = "optImprimeNotaRecebimento"
        Me.optImprimeNotaRecebimento.Size = New System.Drawing.Size(117, 20)
        Me.optImprimeNotaRecebimento.TabIndex = 78
        Me.optImprimeNotaRecebimento.TabStop = True
        Me.optImprimeNotaRecebimento.Text = "Imprime Formulário"
        Me.optImprimeNotaRecebimento.UseVisualStyleBackColor = False
        '
        'optNaoImprimeNotaRecebimento
        '
        Me.optNaoImprimeNotaRecebimento.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeNotaRecebimento.Checked = True
        Me.optNaoImprimeNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeNotaRecebimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeNotaRecebimento.HelpContextID = 5
        Me.optNaoImprimeNotaRecebimento.Location = New System.Drawing.Point(8, 16)
        Me.optNaoImprimeNotaRecebimento.Name = "optNaoImprimeNotaRecebimento"
        Me.optNaoImprimeNotaRecebimento.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeNotaRecebimento.TabIndex = 0
        Me.optNaoImprimeNotaRecebimento.TabStop = True
        Me.optNaoImprimeNotaRecebimento.Text = "Não Imprime"
        Me.optNaoImprimeNotaRecebimento.UseVisualStyleBackColor = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.optImprimeTransferencia)
        Me.Frame8.Controls.Add(Me.optFormataTransferencia)
        Me.Frame8.Controls.Add(Me.optNaoImprimeTransferencia)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(350, 110)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(331, 42)
        Me.Frame8.TabIndex = 7
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Transferência"
        '
        'optImprimeTransferencia
        '
        Me.optImprimeTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeTransferencia.HelpContextID = 5
        Me.optImprimeTransferencia.Location = New System.Drawing.Point(91, 18)
        Me.optImprimeTransferencia.Name = "optImprimeTransferencia"
        Me.optImprimeTransferencia.Size = New System.Drawing.Size(112, 20)
        Me.optImprimeTransferencia.TabIndex = 72
        Me.optImprimeTransferencia.TabStop = True
        Me.optImprimeTransferencia.Text = "Imprime Formulário"
        Me.optImprimeTransferencia.UseVisualStyleBackColor = False
        '
        'optFormataTransferencia
        '
        Me.optFormataTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataTransferencia.HelpContextID = 5
        Me.optFormataTransferencia.Location = New System.Drawing.Point(207, 18)
        Me.optFormataTransferencia.Name = "optFormataTransferencia"
        Me.optFormataTransferencia.Size = New System.Drawing.Size(121, 20)
        Me.optFormataTransferencia.TabIndex = 73
        Me.optFormataTransferencia.TabStop = True
        Me.optFormataTransferencia.Text = "Formata Documento"
        Me.optFormataTransferencia.UseVisualStyleBackColor = False
        '
        'optNaoImprimeTransferencia
        '
        Me.optNaoImprimeTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeTransferencia.Checked = True
        Me.optNaoImprimeTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeTransferencia.HelpContextID = 5
        Me.optNaoImprimeTransferencia.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeTransferencia.Name = "optNaoImprimeTransferencia"
        Me.optNaoImprimeTransferencia.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeTransferencia.TabIndex = 0
        Me.optNaoImprimeTransferencia.TabStop = True
        Me.optNaoImprimeTransferencia.Text = "Não Imprime"
        Me.optNaoImprimeTransferencia.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.optImprimeReciboAp)
        Me.Frame3.Controls.Add(Me.optFormataReciboAp)
        Me.Frame3.Controls.Add(Me.optNaoImprimeReciboAp)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(10, 202)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(336, 42)
        Me.Frame3.TabIndex = 4
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Recibo de Entrega de Aplicação Imediata"
        '
        'optImprimeReciboAp
        '
        Me.optImprimeReciboAp.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeReciboAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeReciboAp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeReciboAp.HelpContextID = 5
        Me.optImprimeReciboAp.Location = New System.Drawing.Point(96, 18)
        Me.optImprimeReciboAp.Name = "optImprimeReciboAp"
        Me.optImprimeReciboAp.Size = New System.Drawing.Size(117, 20)
        Me.optImprimeReciboAp.TabIndex = 63
        Me.optImprimeReciboAp.TabStop = True
        Me.optImprimeReciboAp.Text = "Imprime Formulário"
        Me.optImprimeReciboAp.UseVisualStyleBackColor = False
        '
        'optFormataReciboAp
        '
        Me.optFormataReciboAp.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataReciboAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataReciboAp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataReciboAp.HelpContextID = 5
        Me.optFormataReciboAp.Location = New System.Drawing.Point(213, 18)
        Me.optFormataReciboAp.Name = "optFormataReciboAp"
        Me.optFormataReciboAp.Size = New System.Drawing.Size(121, 20)
        Me.optFormataReciboAp.TabIndex = 64
        Me.optFormataReciboAp.TabStop = True
        Me.optFormataReciboAp.Text = "Formata Documento"
        Me.optFormataReciboAp.UseVisualStyleBackColor = False
        '
        'optNaoImprimeReciboAp
        '
        Me.optNaoImprimeReciboAp.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeReciboAp.Checked = True
        Me.optNaoImprimeReciboAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeReciboAp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeReciboAp.HelpContextID = 5
        Me.optNaoImprimeReciboAp.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeReciboAp.Name = "optNaoImprimeReciboAp"
        Me.optNaoImprimeReciboAp.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeReciboAp.TabIndex = 0
        Me.optNaoImprimeReciboAp.TabStop = True
        Me.optNaoImprimeReciboAp.Text = "Não Imprime"
        Me.optNaoImprimeReciboAp.UseVisualStyleBackColor = False
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.optImprimeAcerto)
        Me.Frame10.Controls.Add(Me.optFormataAcerto)
        Me.Frame10.Controls.Add(Me.optNaoImprimeAcerto)
        Me.Frame10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(10, 158)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(336, 42)
        Me.Frame10.TabIndex = 3
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Acerto do inventário"
        '
        'optImprimeAcerto
        '
        Me.optImprimeAcerto.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeAcerto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeAcerto.HelpContextID = 5
        Me.optImprimeAcerto.Location = New System.Drawing.Point(96, 18)
        Me.optImprimeAcerto.Name = "optImprimeAcerto"
        Me.optImprimeAcerto.Size = New System.Drawing.Size(117, 20)
        Me.optImprimeAcerto.TabIndex = 61
        Me.optImprimeAcerto.TabStop = True
        Me.optImprimeAcerto.Text = "Imprime Formulário"
        Me.optImprimeAcerto.UseVisualStyleBackColor = False
        '
        'optFormataAcerto
        '
        Me.optFormataAcerto.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataAcerto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataAcerto.HelpContextID = 5
        Me.optFormataAcerto.Location = New System.Drawing.Point(213, 18)
        Me.optFormataAcerto.Name = "optFormataAcerto"
        Me.optFormataAcerto.Size = New System.Drawing.Size(122, 20)
        Me.optFormataAcerto.TabIndex = 62
        Me.optFormataAcerto.TabStop = True
        Me.optFormataAcerto.Text = "Formata Documento"
        Me.optFormataAcerto.UseVisualStyleBackColor = False
        '
        'optNaoImprimeAcerto
        '
        Me.optNaoImprimeAcerto.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeAcerto.Checked = True
        Me.optNaoImprimeAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeAcerto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeAcerto.HelpContextID = 5
        Me.optNaoImprimeAcerto.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeAcerto.Name = "optNaoImprimeAcerto"
        Me.optNaoImprimeAcerto.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeAcerto.TabIndex = 0
        Me.optNaoImprimeAcerto.TabStop = True
        Me.optNaoImprimeAcerto.Text = "Não Imprime"
        Me.optNaoImprimeAcerto.UseVisualStyleBackColor = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.optImprimePedido)
        Me.Frame9.Controls.Add(Me.optFormataPedido)
        Me.Frame9.Controls.Add(Me.optNaoImprimePedido)
        Me.Frame9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(350, 62)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(331, 42)
        Me.Frame9.TabIndex = 6
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "Pedido de compra"
        '
        'optImprimePedido
        '
        Me.optImprimePedido.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimePedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimePedido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimePedido.HelpContextID = 5
        Me.optImprimePedido.Location = New System.Drawing.Point(91, 18)
        Me.optImprimePedido.Name = "optImprimePedido"
        Me.optImprimePedido.Size = New System.Drawing.Size(112, 20)
        Me.optImprimePedido.TabIndex = 69
        Me.optImprimePedido.TabStop = True
        Me.optImprimePedido.Text = "Imprime Formulário"
        Me.optImprimePedido.UseVisualStyleBackColor = False
        '
        'optFormataPedido
        '
        Me.optFormataPedido.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataPedido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataPedido.HelpContextID = 5
        Me.optFormataPedido.Location = New System.Drawing.Point(207, 18)
        Me.optFormataPedido.Name = "optFormataPedido"
        Me.optFormataPedido.Size = New System.Drawing.Size(121, 20)
        Me.optFormataPedido.TabIndex = 70
        Me.optFormataPedido.TabStop = True
        Me.optFormataPedido.Text = "Formata Documento"
        Me.optFormataPedido.UseVisualStyleBackColor = False
        '
        'optNaoImprimePedido
        '
        Me.optNaoImprimePedido.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimePedido.Checked = True
        Me.optNaoImprimePedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimePedido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimePedido.HelpContextID = 5
        Me.optNaoImprimePedido.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimePedido.Name = "optNaoImprimePedido"
        Me.optNaoImprimePedido.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimePedido.TabIndex = 0
        Me.optNaoImprimePedido.TabStop = True
        Me.optNaoImprimePedido.Text = "Não Imprime"
        Me.optNaoImprimePedido.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.optImprimeDevolucaoNota)
        Me.Frame7.Controls.Add(Me.optFormataDevolucaoNota)
        Me.Frame7.Controls.Add(Me.optNaoImprimeDevolucaoNota)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(10, 110)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(336, 42)
        Me.Frame7.TabIndex = 2
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Devolução da nota"
        '
        'optImprimeDevolucaoNota
        '
        Me.optImprimeDevolucaoNota.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeDevolucaoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeDevolucaoNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeDevolucaoNota.HelpContextID = 5
        Me.optImprimeDevolucaoNota.Location = New System.Drawing.Point(96, 18)
        Me.optImprimeDevolucaoNota.Name = "optImprimeDevolucaoNota"
        Me.optImprimeDevolucaoNota.Size = New System.Drawing.Size(117, 20)
        Me.optImprimeDevolucaoNota.TabIndex = 58
        Me.optImprimeDevolucaoNota.TabStop = True
        Me.optImprimeDevolucaoNota.Text = "Imprime Formulário"
        Me.optImprimeDevolucaoNota.UseVisualStyleBackColor = False
        '
        'optFormataDevolucaoNota
        '
        Me.optFormataDevolucaoNota.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataDevolucaoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataDevolucaoNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataDevolucaoNota.HelpContextID = 5
        Me.optFormataDevolucaoNota.Location = New System.Drawing.Point(213, 18)
        Me.optFormataDevolucaoNota.Name = "optFormataDevolucaoNota"
        Me.optFormataDevolucaoNota.Size = New System.Drawing.Size(121, 20)
        Me.optFormataDevolucaoNota.TabIndex = 59
        Me.optFormataDevolucaoNota.TabStop = True
        Me.optFormataDevolucaoNota.Text = "Formata Documento"
        Me.optFormataDevolucaoNota.UseVisualStyleBackColor = False
        '
        'optNaoImprimeDevolucaoNota
        '
        Me.optNaoImprimeDevolucaoNota.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeDevolucaoNota.Checked = True
        Me.optNaoImprimeDevolucaoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeDevolucaoNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeDevolucaoNota.HelpContextID = 5
        Me.optNaoImprimeDevolucaoNota.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeDevolucaoNota.Name = "optNaoImprimeDevolucaoNota"
        Me.optNaoImprimeDevolucaoNota.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeDevolucaoNota.TabIndex = 0
        Me.optNaoImprimeDevolucaoNota.TabStop = True
        Me.optNaoImprimeDevolucaoNota.Text = "Não Imprime"
        Me.optNaoImprimeDevolucaoNota.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.optImprimeDevolucaoReq)
        Me.Frame6.Controls.Add(Me.optFormataDevolucaoReq)
        Me.Frame6.Controls.Add(Me.optNaoImprimeDevolucaoReq)
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(10, 62)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(336, 42)
        Me.Frame6.TabIndex = 1
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Devolução da requisição"
        '
        'optImprimeDevolucaoReq
        '
        Me.optImprimeDevolucaoReq.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeDevolucaoReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeDevolucaoReq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeDevolucaoReq.HelpContextID = 5
        Me.optImprimeDevolucaoReq.Location = New System.Drawing.Point(96, 18)
        Me.optImprimeDevolucaoReq.Name = "optImprimeDevolucaoReq"
        Me.optImprimeDevolucaoReq.Size = New System.Drawing.Size(117, 20)
        Me.optImprimeDevolucaoReq.TabIndex = 55
        Me.optImprimeDevolucaoReq.TabStop = True
        Me.optImprimeDevolucaoReq.Text = "Imprime Formulário"
        Me.optImprimeDevolucaoReq.UseVisualStyleBackColor = False
        '
        'optFormataDevolucaoReq
        '
        Me.optFormataDevolucaoReq.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataDevolucaoReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataDevolucaoReq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataDevolucaoReq.HelpContextID = 5
        Me.optFormataDevolucaoReq.Location = New System.Drawing.Point(213, 18)
        Me.optFormataDevolucaoReq.Name = "optFormataDevolucaoReq"
        Me.optFormataDevolucaoReq.Size = New System.Drawing.Size(121, 20)
        Me.optFormataDevolucaoReq.TabIndex = 56
        Me.optFormataDevolucaoReq.TabStop = True
        Me.optFormataDevolucaoReq.Text = "Formata Documento"
        Me.optFormataDevolucaoReq.UseVisualStyleBackColor = False
        '
        'optNaoImprimeDevolucaoReq
        '
        Me.optNaoImprimeDevolucaoReq.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeDevolucaoReq.Checked = True
        Me.optNaoImprimeDevolucaoReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeDevolucaoReq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeDevolucaoReq.HelpContextID = 5
        Me.optNaoImprimeDevolucaoReq.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeDevolucaoReq.Name = "optNaoImprimeDevolucaoReq"
        Me.optNaoImprimeDevolucaoReq.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeDevolucaoReq.TabIndex = 0
        Me.optNaoImprimeDevolucaoReq.TabStop = True
        Me.optNaoImprimeDevolucaoReq.Text = "Não Imprime"
        Me.optNaoImprimeDevolucaoReq.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.optImprimeRecibo)
        Me.Frame5.Controls.Add(Me.optFormataRecibo)
        Me.Frame5.Controls.Add(Me.optNaoImprimeRecibo)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(350, 14)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(331, 42)
        Me.Frame5.TabIndex = 5
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Recibo de entrega"
        '
        'optImprimeRecibo
        '
        Me.optImprimeRecibo.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeRecibo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeRecibo.HelpContextID = 5
        Me.optImprimeRecibo.Location = New System.Drawing.Point(91, 18)
        Me.optImprimeRecibo.Name = "optImprimeRecibo"
        Me.optImprimeRecibo.Size = New System.Drawing.Size(112, 20)
        Me.optImprimeRecibo.TabIndex = 66
        Me.optImprimeRecibo.TabStop = True
        Me.optImprimeRecibo.Text = "Imprime Formulário"
        Me.optImprimeRecibo.UseVisualStyleBackColor = False
        '
        'optFormataRecibo
        '
        Me.optFormataRecibo.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataRecibo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataRecibo.HelpContextID = 5
        Me.optFormataRecibo.Location = New System.Drawing.Point(209, 18)
        Me.optFormataRecibo.Name = "optFormataRecibo"
        Me.optFormataRecibo.Size = New System.Drawing.Size(121, 20)
        Me.optFormataRecibo.TabIndex = 67
        Me.optFormataRecibo.TabStop = True
        Me.optFormataRecibo.Text = "Formata Documento"
        Me.optFormataRecibo.UseVisualStyleBackColor = False
        '
        'optNaoImprimeRecibo
        '
        Me.optNaoImprimeRecibo.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeRecibo.Checked = True
        Me.optNaoImprimeRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeRecibo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeRecibo.HelpContextID = 5
        Me.optNaoImprimeRecibo.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeRecibo.Name = "optNaoImprimeRecibo"
        Me.optNaoImprimeRecibo.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeRecibo.TabIndex = 1
        Me.optNaoImprimeRecibo.TabStop = True
        Me.optNaoImprimeRecibo.Text = "Não Imprime"
        Me.optNaoImprimeRecibo.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.optImprimeRequisicao)
        Me.Frame4.Controls.Add(Me.optFormataRequisicao)
        Me.Frame4.Controls.Add(Me.optNaoImprimeRequisicao)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(10, 14)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(336, 42)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Requisição"
        '
        'optImprimeRequisicao
        '
        Me.optImprimeRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeRequisicao.HelpContextID = 5
        Me.optImprimeRequisicao.Location = New System.Drawing.Point(96, 18)
        Me.optImprimeRequisicao.Name = "optImprimeRequisicao"
        Me.optImprimeRequisicao.Size = New System.Drawing.Size(117, 20)
        Me.optImprimeRequisicao.TabIndex = 52
        Me.optImprimeRequisicao.TabStop = True
        Me.optImprimeRequisicao.Text = "Imprime Formulário"
        Me.optImprimeRequisicao.UseVisualStyleBackColor = False
        '
        'optFormataRequisicao
        '
        Me.optFormataRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataRequisicao.HelpContextID = 5
        Me.optFormataRequisicao.Location = New System.Drawing.Point(213, 18)
        Me.optFormataRequisicao.Name = "optFormataRequisicao"
        Me.optFormataRequisicao.Size = New System.Drawing.Size(121, 20)
        Me.optFormataRequisicao.TabIndex = 53
        Me.optFormataRequisicao.TabStop = True
        Me.optFormataRequisicao.Text = "Formata Documento"
        Me.optFormataRequisicao.UseVisualStyleBackColor = False
        '
        'optNaoImprimeRequisicao
        '
        Me.optNaoImprimeRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeRequisicao.Checked = True
        Me.optNaoImprimeRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
    End Sub

End Class
