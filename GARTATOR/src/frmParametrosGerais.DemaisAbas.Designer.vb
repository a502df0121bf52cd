Partial Friend Class frmParametrosGerais
	Inherits SUControls.SUForm
	Implements SULibrary.ISUFormControlado(Of clrParametrosGerais)
	
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.optNaoImprimeRequisicao.HelpContextID = 5
        Me.optNaoImprimeRequisicao.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeRequisicao.Name = "optNaoImprimeRequisicao"
        Me.optNaoImprimeRequisicao.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeRequisicao.TabIndex = 0
        Me.optNaoImprimeRequisicao.TabStop = True
        Me.optNaoImprimeRequisicao.Text = "Não Imprime"
        Me.optNaoImprimeRequisicao.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.optImprimeReqAp)
        Me.Frame2.Controls.Add(Me.optFormataRequisicaoAp)
        Me.Frame2.Controls.Add(Me.optNaoImprimeReqAp)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(350, 158)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(331, 42)
        Me.Frame2.TabIndex = 8
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Requisição de Aplicação Imediata"
        '
        'optImprimeReqAp
        '
        Me.optImprimeReqAp.BackColor = System.Drawing.SystemColors.Control
        Me.optImprimeReqAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optImprimeReqAp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optImprimeReqAp.HelpContextID = 5
        Me.optImprimeReqAp.Location = New System.Drawing.Point(91, 18)
        Me.optImprimeReqAp.Name = "optImprimeReqAp"
        Me.optImprimeReqAp.Size = New System.Drawing.Size(112, 20)
        Me.optImprimeReqAp.TabIndex = 75
        Me.optImprimeReqAp.TabStop = True
        Me.optImprimeReqAp.Text = "Imprime Formulário"
        Me.optImprimeReqAp.UseVisualStyleBackColor = False
        '
        'optFormataRequisicaoAp
        '
        Me.optFormataRequisicaoAp.BackColor = System.Drawing.SystemColors.Control
        Me.optFormataRequisicaoAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFormataRequisicaoAp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormataRequisicaoAp.HelpContextID = 5
        Me.optFormataRequisicaoAp.Location = New System.Drawing.Point(208, 18)
        Me.optFormataRequisicaoAp.Name = "optFormataRequisicaoAp"
        Me.optFormataRequisicaoAp.Size = New System.Drawing.Size(121, 20)
        Me.optFormataRequisicaoAp.TabIndex = 76
        Me.optFormataRequisicaoAp.TabStop = True
        Me.optFormataRequisicaoAp.Text = "Formata Documento"
        Me.optFormataRequisicaoAp.UseVisualStyleBackColor = False
        '
        'optNaoImprimeReqAp
        '
        Me.optNaoImprimeReqAp.BackColor = System.Drawing.SystemColors.Control
        Me.optNaoImprimeReqAp.Checked = True
        Me.optNaoImprimeReqAp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNaoImprimeReqAp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNaoImprimeReqAp.HelpContextID = 5
        Me.optNaoImprimeReqAp.Location = New System.Drawing.Point(8, 18)
        Me.optNaoImprimeReqAp.Name = "optNaoImprimeReqAp"
        Me.optNaoImprimeReqAp.Size = New System.Drawing.Size(94, 20)
        Me.optNaoImprimeReqAp.TabIndex = 0
        Me.optNaoImprimeReqAp.TabStop = True
        Me.optNaoImprimeReqAp.Text = "Não Imprime"
        Me.optNaoImprimeReqAp.UseVisualStyleBackColor = False
        '
        'SSTab_TabPage4
        '
        Me.SSTab_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage4.Controls.Add(Me.SuTabAssist4)
        Me.SSTab_TabPage4.Controls.Add(Me.picPagina4)
        Me.SSTab_TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.SSTab_TabPage4.Name = "SSTab_TabPage4"
        Me.SSTab_TabPage4.Size = New System.Drawing.Size(732, 341)
        Me.SSTab_TabPage4.TabIndex = 4
        Me.SSTab_TabPage4.Text = "Máscara"
        '
        'SuTabAssist4
        '
        Me.SuTabAssist4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SuTabAssist4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuTabAssist4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuTabAssist4.Location = New System.Drawing.Point(566, 242)
        Me.SuTabAssist4.Name = "SuTabAssist4"
        Me.SuTabAssist4.Size = New System.Drawing.Size(52, 13)
        Me.SuTabAssist4.TabIndex = 0
        Me.SuTabAssist4.TabObject = "SSTab"
        Me.SuTabAssist4.TabPage = CType(4, Short)
        '
        'picPagina4
        '
        Me.picPagina4.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina4.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picPagina4.Controls.Add(Me.txtFoco)
        Me.picPagina4.Controls.Add(Me.fraClassificacao)
        Me.picPagina4.Controls.Add(Me.fraLocalFisico)
        Me.picPagina4.Controls.Add(Me.fraOrgaoRequisitante)
        Me.picPagina4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina4.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina4.Location = New System.Drawing.Point(87, 10)
        Me.picPagina4.Name = "picPagina4"
        Me.picPagina4.Size = New System.Drawing.Size(457, 257)
        Me.picPagina4.TabIndex = 0
        '
        'txtFoco
        '
        Me.txtFoco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFoco.Location = New System.Drawing.Point(306, 197)
        Me.txtFoco.Name = "txtFoco"
        Me.txtFoco.Size = New System.Drawing.Size(129, 20)
        Me.txtFoco.TabIndex = 4
        Me.txtFoco.Text = "Text1"
        '
        'fraClassificacao
        '
        Me.fraClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraClassificacao.Controls.Add(Me.TxtConverteObras)
        Me.fraClassificacao.Controls.Add(Me.TxtConverteBens)
        Me.fraClassificacao.Controls.Add(Me.txtConverteMat)
        Me.fraClassificacao.Controls.Add(Me.txtObrasServico)
        Me.fraClassificacao.Controls.Add(Me.txtBensPatr)
        Me.fraClassificacao.Controls.Add(Me.txtMaterialConsumo)
        Me.fraClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraClassificacao.Location = New System.Drawing.Point(12, 20)
        Me.fraClassificacao.Name = "fraClassificacao"
        Me.fraClassificacao.Size = New System.Drawing.Size(281, 85)
        Me.fraClassificacao.TabIndex = 0
        Me.fraClassificacao.TabStop = False
        Me.fraClassificacao.Text = "Classificação"
        '
        'TxtConverteObras
        '
        Me.TxtConverteObras.ConsiderNullAsZero = False
        Me.TxtConverteObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConverteObras.KeyPreview = True
        Me.TxtConverteObras.Location = New System.Drawing.Point(260, 56)
        Me.TxtConverteObras.MaxLength = 23
        Me.TxtConverteObras.Name = "TxtConverteObras"
        Me.TxtConverteObras.Size = New System.Drawing.Size(105, 20)
        Me.TxtConverteObras.TabIndex = 115
        Me.TxtConverteObras.TabStop = False
        Me.TxtConverteObras.Text = "ocxMask1"
        Me.TxtConverteObras.Visible = False
        '
        'TxtConverteBens
        '
        Me.TxtConverteBens.ConsiderNullAsZero = False
        Me.TxtConverteBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConverteBens.KeyPreview = True
        Me.TxtConverteBens.Location = New System.Drawing.Point(260, 36)
        Me.TxtConverteBens.MaxLength = 23
        Me.TxtConverteBens.Name = "TxtConverteBens"
        Me.TxtConverteBens.Size = New System.Drawing.Size(105, 20)
        Me.TxtConverteBens.TabIndex = 116
        Me.TxtConverteBens.TabStop = False
        Me.TxtConverteBens.Text = "ocxMask1"
        Me.TxtConverteBens.Visible = False
        '
        'txtConverteMat
        '
        Me.txtConverteMat.ConsiderNullAsZero = False
        Me.txtConverteMat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConverteMat.KeyPreview = True
        Me.txtConverteMat.Location = New System.Drawing.Point(260, 16)
        Me.txtConverteMat.MaxLength = 23
        Me.txtConverteMat.Name = "txtConverteMat"
        Me.txtConverteMat.Size = New System.Drawing.Size(105, 20)
        Me.txtConverteMat.TabIndex = 117
        Me.txtConverteMat.TabStop = False
        Me.txtConverteMat.Text = "TxtConverteMat"
        Me.txtConverteMat.Visible = False
        '
        'txtObrasServico
        '
        Me.txtObrasServico.Caption = "Obras e Serviços:"
        Me.txtObrasServico.ConsiderNullAsZero = False
        Me.txtObrasServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObrasServico.HelpContextID = 8
        Me.txtObrasServico.KeyPreview = True
        Me.txtObrasServico.Location = New System.Drawing.Point(16, 56)
        Me.txtObrasServico.MaxLength = 23
        Me.txtObrasServico.Name = "txtObrasServico"
        Me.txtObrasServico.Size = New System.Drawing.Size(237, 20)
        Me.txtObrasServico.TabIndex = 2
        '
        'txtBensPatr
        '
        Me.txtBensPatr.Caption = "Bens Patrinomiais:"
        Me.txtBensPatr.ConsiderNullAsZero = False
        Me.txtBensPatr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBensPatr.HelpContextID = 7
        Me.txtBensPatr.KeyPreview = True
        Me.txtBensPatr.Location = New System.Drawing.Point(12, 36)
        Me.txtBensPatr.MaxLength = 23
        Me.txtBensPatr.Name = "txtBensPatr"
        Me.txtBensPatr.Size = New System.Drawing.Size(241, 20)
        Me.txtBensPatr.TabIndex = 1
        '
        'txtMaterialConsumo
        '
        Me.txtMaterialConsumo.Caption = "Material Consumo:"
        Me.txtMaterialConsumo.ConsiderNullAsZero = False
        Me.txtMaterialConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaterialConsumo.HelpContextID = 6
        Me.txtMaterialConsumo.KeyPreview = True
        Me.txtMaterialConsumo.Location = New System.Drawing.Point(12, 16)
        Me.txtMaterialConsumo.MaxLength = 23
        Me.txtMaterialConsumo.Name = "txtMaterialConsumo"
        Me.txtMaterialConsumo.Size = New System.Drawing.Size(241, 20)
        Me.txtMaterialConsumo.TabIndex = 0
        '
        'fraLocalFisico
        '
        Me.fraLocalFisico.BackColor = System.Drawing.SystemColors.Control
        Me.fraLocalFisico.Controls.Add(Me.TxtConverteLocalFisico)
        Me.fraLocalFisico.Controls.Add(Me.txtLocalFisico)
        Me.fraLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLocalFisico.Location = New System.Drawing.Point(256, 116)
        Me.fraLocalFisico.Name = "fraLocalFisico"
        Me.fraLocalFisico.Size = New System.Drawing.Size(193, 61)
        Me.fraLocalFisico.TabIndex = 2
        Me.fraLocalFisico.TabStop = False
        Me.fraLocalFisico.Text = "Local Físico"
        '
        'TxtConverteLocalFisico
        '
        Me.TxtConverteLocalFisico.ConsiderNullAsZero = False
        Me.TxtConverteLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConverteLocalFisico.KeyPreview = True
        Me.TxtConverteLocalFisico.Location = New System.Drawing.Point(172, 28)
        Me.TxtConverteLocalFisico.MaxLength = 23
        Me.TxtConverteLocalFisico.Name = "TxtConverteLocalFisico"
        Me.TxtConverteLocalFisico.Size = New System.Drawing.Size(101, 20)
        Me.TxtConverteLocalFisico.TabIndex = 113
        Me.TxtConverteLocalFisico.TabStop = False
        Me.TxtConverteLocalFisico.Text = "ocxMask1"
        Me.TxtConverteLocalFisico.Visible = False
        '
        'txtLocalFisico
        '
        Me.txtLocalFisico.ConsiderNullAsZero = False
        Me.txtLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalFisico.HelpContextID = 505000010
        Me.txtLocalFisico.KeyPreview = True
        Me.txtLocalFisico.Location = New System.Drawing.Point(20, 28)
        Me.txtLocalFisico.MaxLength = 23
        Me.txtLocalFisico.Name = "txtLocalFisico"
        Me.txtLocalFisico.Size = New System.Drawing.Size(149, 20)
        Me.txtLocalFisico.TabIndex = 0
        '
        'fraOrgaoRequisitante
        '
        Me.fraOrgaoRequisitante.BackColor = System.Drawing.SystemColors.Control
        Me.fraOrgaoRequisitante.Controls.Add(Me.TxtConverteOrgao)
        Me.fraOrgaoRequisitante.Controls.Add(Me.txtOrgao)
        Me.fraOrgaoRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOrgaoRequisitante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOrgaoRequisitante.Location = New System.Drawing.Point(12, 116)
        Me.fraOrgaoRequisitante.Name = "fraOrgaoRequisitante"
        Me.fraOrgaoRequisitante.Size = New System.Drawing.Size(193, 61)
        Me.fraOrgaoRequisitante.TabIndex = 1
        Me.fraOrgaoRequisitante.TabStop = False
        Me.fraOrgaoRequisitante.Text = "Orgão Requisitante"
        '
        'TxtConverteOrgao
        '
        Me.TxtConverteOrgao.ConsiderNullAsZero = False
        Me.TxtConverteOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConverteOrgao.KeyPreview = True
        Me.TxtConverteOrgao.Location = New System.Drawing.Point(168, 28)
        Me.TxtConverteOrgao.MaxLength = 23
        Me.TxtConverteOrgao.Name = "TxtConverteOrgao"
        Me.TxtConverteOrgao.Size = New System.Drawing.Size(149, 20)
        Me.TxtConverteOrgao.TabIndex = 111
        Me.TxtConverteOrgao.TabStop = False
        Me.TxtConverteOrgao.Text = "ocxMask1"
        Me.TxtConverteOrgao.Visible = False
        '
        'txtOrgao
        '
        Me.txtOrgao.ConsiderNullAsZero = False
        Me.txtOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrgao.HelpContextID = 9
        Me.txtOrgao.KeyPreview = True
        Me.txtOrgao.Location = New System.Drawing.Point(16, 28)
        Me.txtOrgao.MaxLength = 23
        Me.txtOrgao.Name = "txtOrgao"
        Me.txtOrgao.Size = New System.Drawing.Size(149, 20)
        Me.txtOrgao.TabIndex = 0
        '
        'SSTab_TabPage5
        '
        Me.SSTab_TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage5.Controls.Add(Me.SuTabAssist5)
        Me.SSTab_TabPage5.Controls.Add(Me.picPagina5)
        Me.SSTab_TabPage5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage5.Location = New System.Drawing.Point(4, 24)
        Me.SSTab_TabPage5.Name = "SSTab_TabPage5"
        Me.SSTab_TabPage5.Size = New System.Drawing.Size(732, 341)
        Me.SSTab_TabPage5.TabIndex = 5
        Me.SSTab_TabPage5.Text = "Entidade"
        '
        'SuTabAssist5
        '
        Me.SuTabAssist5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SuTabAssist5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuTabAssist5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuTabAssist5.Location = New System.Drawing.Point(583, 167)
        Me.SuTabAssist5.Name = "SuTabAssist5"
        Me.SuTabAssist5.Size = New System.Drawing.Size(52, 13)
        Me.SuTabAssist5.TabIndex = 1
        Me.SuTabAssist5.TabObject = "SSTab"
        Me.SuTabAssist5.TabPage = CType(5, Short)
        '
        'picPagina5
        '
        Me.picPagina5.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina5.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picPagina5.Controls.Add(Me.txtCNPJ)
        Me.picPagina5.Controls.Add(Me.txtEndereco)
        Me.picPagina5.Controls.Add(Me.txtMunicipio)
        Me.picPagina5.Controls.Add(Me.txtUF)
        Me.picPagina5.Controls.Add(Me.txtEntidade)
        Me.picPagina5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina5.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina5.Location = New System.Drawing.Point(96, 13)
        Me.picPagina5.Name = "picPagina5"
        Me.picPagina5.Size = New System.Drawing.Size(469, 253)
        Me.picPagina5.TabIndex = 0
        '
        'txtCNPJ
        '
        Me.txtCNPJ.Caption = "CNPJ:"
        Me.txtCNPJ.DataType = SUControls.SUMaskDataType.TypeCNPJ
        Me.txtCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCNPJ.HelpContextID = 33
        Me.txtCNPJ.KeyPreview = True
        Me.txtCNPJ.Location = New System.Drawing.Point(39, 168)
        Me.txtCNPJ.Mask = "00.000.###/####-##"
        Me.txtCNPJ.Name = "txtCNPJ"
        Me.txtCNPJ.Scrollbars = SUControls.SUMaskScrollbars.ScrollBoth
        Me.txtCNPJ.Size = New System.Drawing.Size(209, 20)
        Me.txtCNPJ.TabIndex = 4
        '
        'txtEndereco
        '
        Me.txtEndereco.Caption = "Endereço:"
        Me.txtEndereco.ConsiderNullAsZero = False
        Me.txtEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndereco.HelpContextID = 33
        Me.txtEndereco.KeyPreview = True
        Me.txtEndereco.Location = New System.Drawing.Point(19, 94)
        Me.txtEndereco.MaxLength = 255
        Me.txtEndereco.MultiLine = True
        Me.txtEndereco.Name = "txtEndereco"
        Me.txtEndereco.Size = New System.Drawing.Size(437, 71)
        Me.txtEndereco.TabIndex = 3
        '
        'txtMunicipio
        '
        Me.txtMunicipio.Caption = "Município:"
        Me.txtMunicipio.ConsiderNullAsZero = False
        Me.txtMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMunicipio.HelpContextID = 33
        Me.txtMunicipio.KeyPreview = True
        Me.txtMunicipio.Location = New System.Drawing.Point(19, 68)
        Me.txtMunicipio.MaxLength = 50
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(377, 20)
        Me.txtMunicipio.TabIndex = 2
        '
        'txtUF
        '
        Me.txtUF.Caption = "UF:"
        Me.txtUF.ConsiderNullAsZero = False
        Me.txtUF.DescriptionLength = 30
        Me.txtUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUF.HelpButton = True
        Me.txtUF.HelpContextID = 33
        Me.txtUF.KeyPreview = True
        Me.txtUF.Location = New System.Drawing.Point(51, 44)
        Me.txtUF.MaxLength = 2
        Me.txtUF.Name = "txtUF"
        Me.txtUF.Size = New System.Drawing.Size(411, 20)
        Me.txtUF.TabIndex = 1
        '
        'txtEntidade
        '
        Me.txtEntidade.Caption = "Entidade:"
        Me.txtEntidade.ConsiderNullAsZero = False
        Me.txtEntidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.HelpContextID = 33
        Me.txtEntidade.KeyPreview = True
        Me.txtEntidade.Location = New System.Drawing.Point(23, 20)
        Me.txtEntidade.MaxLength = 50
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(433, 20)
        Me.txtEntidade.TabIndex = 0
        '
        'SSTab_TabPage6
        '
        Me.SSTab_TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage6.Controls.Add(Me.picPagina6)
        Me.SSTab_TabPage6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.SSTab_TabPage6.Name = "SSTab_TabPage6"
        Me.SSTab_TabPage6.Size = New System.Drawing.Size(732, 341)
        Me.SSTab_TabPage6.TabIndex = 6
        Me.SSTab_TabPage6.Text = "NF-e/NFS-e"
        '
        'picPagina6
        '
        Me.picPagina6.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina6.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picPagina6.Controls.Add(Me.SuTabAssist6)
        Me.picPagina6.Controls.Add(Me.fraImportacao)
        Me.picPagina6.Controls.Add(Me.fraPastaArmazenamento)
        Me.picPagina6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina6.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina6.Location = New System.Drawing.Point(9, 13)
        Me.picPagina6.Name = "picPagina6"
        Me.picPagina6.Size = New System.Drawing.Size(686, 257)
        Me.picPagina6.TabIndex = 0
        '
        'SuTabAssist6
        '
        Me.SuTabAssist6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SuTabAssist6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuTabAssist6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuTabAssist6.Location = New System.Drawing.Point(513, 235)
        Me.SuTabAssist6.Name = "SuTabAssist6"
        Me.SuTabAssist6.Size = New System.Drawing.Size(52, 13)
        Me.SuTabAssist6.TabIndex = 2
        Me.SuTabAssist6.TabObject = "SSTab"
        Me.SuTabAssist6.TabPage = CType(6, Short)
        '
        'fraImportacao
        '
        Me.fraImportacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraImportacao.Controls.Add(Me.chkValidaNFe)
        Me.fraImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraImportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraImportacao.Location = New System.Drawing.Point(24, 165)
        Me.fraImportacao.Name = "fraImportacao"
        Me.fraImportacao.Size = New System.Drawing.Size(643, 64)
        Me.fraImportacao.TabIndex = 1
        Me.fraImportacao.TabStop = False
        Me.fraImportacao.Text = "Importação da NF-e"
        '
        'chkValidaNFe
        '
        Me.chkValidaNFe.BackColor = System.Drawing.SystemColors.Control
        Me.chkValidaNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkValidaNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkValidaNFe.Location = New System.Drawing.Point(27, 27)
        Me.chkValidaNFe.Name = "chkValidaNFe"
        Me.chkValidaNFe.Size = New System.Drawing.Size(260, 19)
        Me.chkValidaNFe.TabIndex = 0
        Me.chkValidaNFe.Text = "&Validar o arquivo XML da NF-e na SEFAZ"
        Me.chkValidaNFe.UseVisualStyleBackColor = False
        '
        'fraPastaArmazenamento
        '
        Me.fraPastaArmazenamento.BackColor = System.Drawing.SystemColors.Control
        Me.fraPastaArmazenamento.Controls.Add(Me.mskNFe)
        Me.fraPastaArmazenamento.Controls.Add(Me.mskNFSe)
        Me.fraPastaArmazenamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPastaArmazenamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPastaArmazenamento.Location = New System.Drawing.Point(24, 12)
        Me.fraPastaArmazenamento.Name = "fraPastaArmazenamento"
        Me.fraPastaArmazenamento.Size = New System.Drawing.Size(646, 127)
        Me.fraPastaArmazenamento.TabIndex = 0
        Me.fraPastaArmazenamento.TabStop = False
        Me.fraPastaArmazenamento.Text = "Pasta de Armazenamento"
        '
        'mskNFe
        '
        Me.mskNFe.Caption = "NF-e:"
        Me.mskNFe.ConsiderNullAsZero = False
        Me.mskNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNFe.HelpButton = True
        Me.mskNFe.KeyPreview = True
        Me.mskNFe.Location = New System.Drawing.Point(60, 36)
        Me.mskNFe.MaxLength = 80
        Me.mskNFe.Name = "mskNFe"
        Me.mskNFe.Size = New System.Drawing.Size(538, 20)
        Me.mskNFe.TabIndex = 0
        Me.mskNFe.Version = SUControls.SUMaskButton.mskButton
        '
        'mskNFSe
        '
        Me.mskNFSe.Caption = "NFS-e:"
        Me.mskNFSe.ConsiderNullAsZero = False
        Me.mskNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNFSe.HelpButton = True
        Me.mskNFSe.KeyPreview = True
        Me.mskNFSe.Location = New System.Drawing.Point(52, 81)
        Me.mskNFSe.MaxLength = 80
        Me.mskNFSe.Name = "mskNFSe"
        Me.mskNFSe.Size = New System.Drawing.Size(546, 20)
        Me.mskNFSe.TabIndex = 1
        Me.mskNFSe.Version = SUControls.SUMaskButton.mskButton
        '
        'SSTab_TabPage7
        '
        Me.SSTab_TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage7.Controls.Add(Me.fraControleUsuarioOrgao)
        Me.SSTab_TabPage7.Controls.Add(Me.Frame11)
        Me.SSTab_TabPage7.Controls.Add(Me.FraSelecaoAutorizacaoCompra)
        Me.SSTab_TabPage7.Controls.Add(Me.Frame20)
        Me.SSTab_TabPage7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage7.Location = New System.Drawing.Point(4, 24)
        Me.SSTab_TabPage7.Name = "SSTab_TabPage7"
        Me.SSTab_TabPage7.Size = New System.Drawing.Size(732, 341)
        Me.SSTab_TabPage7.TabIndex = 7
        Me.SSTab_TabPage7.Text = "Outros"
        '
        'fraControleUsuarioOrgao
        '
        Me.fraControleUsuarioOrgao.BackColor = System.Drawing.SystemColors.Control
        Me.fraControleUsuarioOrgao.Controls.Add(Me.chkControlaUsuarioOrgao)
        Me.fraControleUsuarioOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraControleUsuarioOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraControleUsuarioOrgao.Location = New System.Drawing.Point(12, 25)
        Me.fraControleUsuarioOrgao.Name = "fraControleUsuarioOrgao"
        Me.fraControleUsuarioOrgao.Size = New System.Drawing.Size(677, 51)
        Me.fraControleUsuarioOrgao.TabIndex = 0
        Me.fraControleUsuarioOrgao.TabStop = False
        Me.fraControleUsuarioOrgao.Text = "Controle de Usuário X Órgão Requisitante"
        '
        'chkControlaUsuarioOrgao
        '
        Me.chkControlaUsuarioOrgao.BackColor = System.Drawing.SystemColors.Control
        Me.chkControlaUsuarioOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkControlaUsuarioOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkControlaUsuarioOrgao.HelpContextID = 36
        Me.chkControlaUsuarioOrgao.Location = New System.Drawing.Point(20, 28)
        Me.chkControlaUsuarioOrgao.Name = "chkControlaUsuarioOrgao"
        Me.chkControlaUsuarioOrgao.Size = New System.Drawing.Size(333, 18)
        Me.chkControlaUsuarioOrgao.TabIndex = 0
        Me.chkControlaUsuarioOrgao.Text = "&Utiliza o controle de vínculo do Usuário ao Órgão Requisitante"
        Me.chkControlaUsuarioOrgao.UseVisualStyleBackColor = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.ChkPermiteClassificacaoDif)
        Me.Frame11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(12, 88)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Size = New System.Drawing.Size(677, 51)
        Me.Frame11.TabIndex = 1
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Digitação de Pedido de Compra e Requisição de Material de Consumo"
        '
        'ChkPermiteClassificacaoDif
        '
        Me.ChkPermiteClassificacaoDif.BackColor = System.Drawing.SystemColors.Control
        Me.ChkPermiteClassificacaoDif.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPermiteClassificacaoDif.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkPermiteClassificacaoDif.HelpContextID = 37
        Me.ChkPermiteClassificacaoDif.Location = New System.Drawing.Point(20, 28)
        Me.ChkPermiteClassificacaoDif.Name = "ChkPermiteClassificacaoDif"
        Me.ChkPermiteClassificacaoDif.Size = New System.Drawing.Size(337, 18)
        Me.ChkPermiteClassificacaoDif.TabIndex = 0
        Me.ChkPermiteClassificacaoDif.Text = "&Permitir a seleção de materiais de classificações diferentes"
        Me.ChkPermiteClassificacaoDif.UseVisualStyleBackColor = False
        '
        'FraSelecaoAutorizacaoCompra
        '
        Me.FraSelecaoAutorizacaoCompra.BackColor = System.Drawing.SystemColors.Control
        Me.FraSelecaoAutorizacaoCompra.Controls.Add(Me.OptPedidoCompra)
        Me.FraSelecaoAutorizacaoCompra.Controls.Add(Me.optAutorizacaoCompra)
        Me.FraSelecaoAutorizacaoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraSelecaoAutorizacaoCompra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraSelecaoAutorizacaoCompra.Location = New System.Drawing.Point(12, 154)
        Me.FraSelecaoAutorizacaoCompra.Name = "FraSelecaoAutorizacaoCompra"
        Me.FraSelecaoAutorizacaoCompra.Size = New System.Drawing.Size(677, 51)
        Me.FraSelecaoAutorizacaoCompra.TabIndex = 2
        Me.FraSelecaoAutorizacaoCompra.TabStop = False
        Me.FraSelecaoAutorizacaoCompra.Text = "Seleção padrão de Autorização de Compra"
        '
        'OptPedidoCompra
        '
        Me.OptPedidoCompra.BackColor = System.Drawing.SystemColors.Control
        Me.OptPedidoCompra.Checked = True
        Me.OptPedidoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptPedidoCompra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptPedidoCompra.HelpContextID = 38
        Me.OptPedidoCompra.Location = New System.Drawing.Point(52, 28)
        Me.OptPedidoCompra.Name = "OptPedidoCompra"
        Me.OptPedidoCompra.Size = New System.Drawing.Size(183, 18)
        Me.OptPedidoCompra.TabIndex = 0
        Me.OptPedidoCompra.TabStop = True
        Me.OptPedidoCompra.Text = "Número do Pedido de &Compra"
        Me.OptPedidoCompra.UseVisualStyleBackColor = False
        '
        'optAutorizacaoCompra
        '
        Me.optAutorizacaoCompra.BackColor = System.Drawing.SystemColors.Control
        Me.optAutorizacaoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAutorizacaoCompra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAutorizacaoCompra.HelpContextID = 38
        Me.optAutorizacaoCompra.Location = New System.Drawing.Point(448, 28)
        Me.optAutorizacaoCompra.Name = "optAutorizacaoCompra"
        Me.optAutorizacaoCompra.Size = New System.Drawing.Size(199, 18)
        Me.optAutorizacaoCompra.TabIndex = 1
        Me.optAutorizacaoCompra.TabStop = True
        Me.optAutorizacaoCompra.Text = "Número da &Autorização de Compra"
        Me.optAutorizacaoCompra.UseVisualStyleBackColor = False
        '
        'Frame20
        '
        Me.Frame20.BackColor = System.Drawing.SystemColors.Control
        Me.Frame20.Controls.Add(Me.chkProcessoLicitatorio)
        Me.Frame20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame20.Location = New System.Drawing.Point(15, 220)
        Me.Frame20.Name = "Frame20"
        Me.Frame20.Size = New System.Drawing.Size(677, 51)
        Me.Frame20.TabIndex = 3
        Me.Frame20.TabStop = False
        Me.Frame20.Text = "Numeração de Processos Licitatórios na Nota de Compra"
        '
        'chkProcessoLicitatorio
        '
        Me.chkProcessoLicitatorio.BackColor = System.Drawing.SystemColors.Control
        Me.chkProcessoLicitatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProcessoLicitatorio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProcessoLicitatorio.HelpContextID = 42
        Me.chkProcessoLicitatorio.Location = New System.Drawing.Point(20, 28)
        Me.chkProcessoLicitatorio.Name = "chkProcessoLicitatorio"
        Me.chkProcessoLicitatorio.Size = New System.Drawing.Size(477, 18)
        Me.chkProcessoLicitatorio.TabIndex = 0
        Me.chkProcessoLicitatorio.Text = "&Habilita Campos para a indicação da Numeração de Processos Licitatórios na Nota " &
    "de Compra"
        Me.chkProcessoLicitatorio.UseVisualStyleBackColor = False
    End Sub

End Class
