Partial Class frmParametrosGerais
    Inherits SUControls.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Me.picPagina2.BorderStyle = VBLibrary.VB6BorderStyleConstants.Fixed_Single
        Me.picPagina2.Controls.Add(Me.SuTabAssist1)
        Me.picPagina2.Controls.Add(Me.mskcdRequisicao)
        Me.picPagina2.Controls.Add(Me.mskcdRecibo)
        Me.picPagina2.Controls.Add(Me.mskcdDevRequisicao)
        Me.picPagina2.Controls.Add(Me.mskcdDevNota)
        Me.picPagina2.Controls.Add(Me.mskcdTransferencia)
        Me.picPagina2.Controls.Add(Me.mskcdPedido)
        Me.picPagina2.Controls.Add(Me.mskcdAcerto)
        Me.picPagina2.Controls.Add(Me.mskcdEtiquetaMaterial)
        Me.picPagina2.Controls.Add(Me.mskcdRequisicaoBens)
        Me.picPagina2.Controls.Add(Me.mskcdRequisicaoObras)
        Me.picPagina2.Controls.Add(Me.mskcdPedidoBens)
        Me.picPagina2.Controls.Add(Me.mskcdPedidoObras)
        Me.picPagina2.Controls.Add(Me.mskNotaRecebimento)
        Me.picPagina2.Controls.Add(Me.lblNotaRecebimento)
        Me.picPagina2.Controls.Add(Me.lblnmPedidoObras)
        Me.picPagina2.Controls.Add(Me.lblnmPedidoBens)
        Me.picPagina2.Controls.Add(Me.lblnmRequisicaoObras)
        Me.picPagina2.Controls.Add(Me.lblnmRequisicaoBens)
        Me.picPagina2.Controls.Add(Me.lblnmEtiquetaMaterial)
        Me.picPagina2.Controls.Add(Me.lblnmAcerto)
        Me.picPagina2.Controls.Add(Me.lblnmPedido)
        Me.picPagina2.Controls.Add(Me.lblnmTransferencia)
        Me.picPagina2.Controls.Add(Me.lblnmDevNota)
        Me.picPagina2.Controls.Add(Me.lblnmDevRequisicao)
        Me.picPagina2.Controls.Add(Me.lblnmRecibo)
        Me.picPagina2.Controls.Add(Me.lblnmRequisicao)
        Me.picPagina2.Controls.Add(Me.Label15)
        Me.picPagina2.Controls.Add(Me.Label19)
        Me.picPagina2.Controls.Add(Me.Label21)
        Me.picPagina2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina2.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina2.Location = New System.Drawing.Point(30, 10)
        Me.picPagina2.Name = "picPagina2"
        Me.picPagina2.Size = New System.Drawing.Size(658, 265)
        Me.picPagina2.TabIndex = 0
        '
        'SuTabAssist1
        '
        Me.SuTabAssist1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SuTabAssist1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuTabAssist1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuTabAssist1.Location = New System.Drawing.Point(501, 196)
        Me.SuTabAssist1.Name = "SuTabAssist1"
        Me.SuTabAssist1.Size = New System.Drawing.Size(52, 13)
        Me.SuTabAssist1.TabIndex = 13
        Me.SuTabAssist1.TabObject = "SSTab"
        Me.SuTabAssist1.TabPage = CType(1, Short)
        '
        'mskcdRequisicao
        '
        Me.mskcdRequisicao.Caption = "Requisição:"
        Me.mskcdRequisicao.ConsiderNullAsZero = False
        Me.mskcdRequisicao.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdRequisicao.HelpButton = True
        Me.mskcdRequisicao.HelpContextID = 4
        Me.mskcdRequisicao.KeyPreview = True
        Me.mskcdRequisicao.Location = New System.Drawing.Point(55, 33)
        Me.mskcdRequisicao.Mask = "##"
        Me.mskcdRequisicao.Name = "mskcdRequisicao"
        Me.mskcdRequisicao.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdRequisicao.Size = New System.Drawing.Size(107, 20)
        Me.mskcdRequisicao.TabIndex = 0
        '
        'mskcdRecibo
        '
        Me.mskcdRecibo.Caption = "Recibo de Entrega:"
        Me.mskcdRecibo.ConsiderNullAsZero = False
        Me.mskcdRecibo.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdRecibo.HelpButton = True
        Me.mskcdRecibo.HelpContextID = 4
        Me.mskcdRecibo.KeyPreview = True
        Me.mskcdRecibo.Location = New System.Drawing.Point(19, 58)
        Me.mskcdRecibo.Mask = "##"
        Me.mskcdRecibo.Name = "mskcdRecibo"
        Me.mskcdRecibo.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdRecibo.Size = New System.Drawing.Size(143, 20)
        Me.mskcdRecibo.TabIndex = 1
        '
        'mskcdDevRequisicao
        '
        Me.mskcdDevRequisicao.Caption = "Dev. da Requisição:"
        Me.mskcdDevRequisicao.ConsiderNullAsZero = False
        Me.mskcdDevRequisicao.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdDevRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdDevRequisicao.HelpButton = True
        Me.mskcdDevRequisicao.HelpContextID = 4
        Me.mskcdDevRequisicao.KeyPreview = True
        Me.mskcdDevRequisicao.Location = New System.Drawing.Point(11, 110)
        Me.mskcdDevRequisicao.Mask = "##"
        Me.mskcdDevRequisicao.Name = "mskcdDevRequisicao"
        Me.mskcdDevRequisicao.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdDevRequisicao.Size = New System.Drawing.Size(151, 20)
        Me.mskcdDevRequisicao.TabIndex = 3
        '
        'mskcdDevNota
        '
        Me.mskcdDevNota.Caption = "Devolução da Nota:"
        Me.mskcdDevNota.ConsiderNullAsZero = False
        Me.mskcdDevNota.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdDevNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdDevNota.HelpButton = True
        Me.mskcdDevNota.HelpContextID = 4
        Me.mskcdDevNota.KeyPreview = True
        Me.mskcdDevNota.Location = New System.Drawing.Point(15, 136)
        Me.mskcdDevNota.Mask = "##"
        Me.mskcdDevNota.Name = "mskcdDevNota"
        Me.mskcdDevNota.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdDevNota.Size = New System.Drawing.Size(147, 20)
        Me.mskcdDevNota.TabIndex = 4
        '
        'mskcdTransferencia
        '
        Me.mskcdTransferencia.Caption = "Transferência:"
        Me.mskcdTransferencia.ConsiderNullAsZero = False
        Me.mskcdTransferencia.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTransferencia.HelpButton = True
        Me.mskcdTransferencia.HelpContextID = 4
        Me.mskcdTransferencia.KeyPreview = True
        Me.mskcdTransferencia.Location = New System.Drawing.Point(43, 162)
        Me.mskcdTransferencia.Mask = "##"
        Me.mskcdTransferencia.Name = "mskcdTransferencia"
        Me.mskcdTransferencia.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdTransferencia.Size = New System.Drawing.Size(119, 20)
        Me.mskcdTransferencia.TabIndex = 5
        '
        'mskcdPedido
        '
        Me.mskcdPedido.Caption = "Pedido de Compra:"
        Me.mskcdPedido.ConsiderNullAsZero = False
        Me.mskcdPedido.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPedido.HelpButton = True
        Me.mskcdPedido.HelpContextID = 4
        Me.mskcdPedido.KeyPreview = True
        Me.mskcdPedido.Location = New System.Drawing.Point(19, 85)
        Me.mskcdPedido.Mask = "##"
        Me.mskcdPedido.Name = "mskcdPedido"
        Me.mskcdPedido.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdPedido.Size = New System.Drawing.Size(143, 20)
        Me.mskcdPedido.TabIndex = 2
        '
        'mskcdAcerto
        '
        Me.mskcdAcerto.Caption = "Acerto do Inventário:"
        Me.mskcdAcerto.ConsiderNullAsZero = False
        Me.mskcdAcerto.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAcerto.HelpButton = True
        Me.mskcdAcerto.HelpContextID = 4
        Me.mskcdAcerto.KeyPreview = True
        Me.mskcdAcerto.Location = New System.Drawing.Point(11, 189)
        Me.mskcdAcerto.Mask = "##"
        Me.mskcdAcerto.Name = "mskcdAcerto"
        Me.mskcdAcerto.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAcerto.Size = New System.Drawing.Size(151, 20)
        Me.mskcdAcerto.TabIndex = 6
        '
        'mskcdEtiquetaMaterial
        '
        Me.mskcdEtiquetaMaterial.Caption = "Etiqueta do Material:"
        Me.mskcdEtiquetaMaterial.ConsiderNullAsZero = False
        Me.mskcdEtiquetaMaterial.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdEtiquetaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdEtiquetaMaterial.HelpButton = True
        Me.mskcdEtiquetaMaterial.HelpContextID = 4
        Me.mskcdEtiquetaMaterial.KeyPreview = True
        Me.mskcdEtiquetaMaterial.Location = New System.Drawing.Point(11, 215)
        Me.mskcdEtiquetaMaterial.Mask = "##"
        Me.mskcdEtiquetaMaterial.Name = "mskcdEtiquetaMaterial"
        Me.mskcdEtiquetaMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdEtiquetaMaterial.Size = New System.Drawing.Size(151, 20)
        Me.mskcdEtiquetaMaterial.TabIndex = 7
        '
        'mskcdRequisicaoBens
        '
        Me.mskcdRequisicaoBens.Caption = "Requisição:"
        Me.mskcdRequisicaoBens.ConsiderNullAsZero = False
        Me.mskcdRequisicaoBens.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdRequisicaoBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdRequisicaoBens.HelpButton = True
        Me.mskcdRequisicaoBens.HelpContextID = 4
        Me.mskcdRequisicaoBens.KeyPreview = True
        Me.mskcdRequisicaoBens.Location = New System.Drawing.Point(377, 34)
        Me.mskcdRequisicaoBens.Mask = "##"
        Me.mskcdRequisicaoBens.Name = "mskcdRequisicaoBens"
        Me.mskcdRequisicaoBens.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdRequisicaoBens.Size = New System.Drawing.Size(107, 20)
        Me.mskcdRequisicaoBens.TabIndex = 9
        '
        'mskcdRequisicaoObras
        '
        Me.mskcdRequisicaoObras.Caption = "Requisição:"
        Me.mskcdRequisicaoObras.ConsiderNullAsZero = False
        Me.mskcdRequisicaoObras.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdRequisicaoObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdRequisicaoObras.HelpButton = True
        Me.mskcdRequisicaoObras.HelpContextID = 4
        Me.mskcdRequisicaoObras.KeyPreview = True
        Me.mskcdRequisicaoObras.Location = New System.Drawing.Point(377, 114)
        Me.mskcdRequisicaoObras.Mask = "##"
        Me.mskcdRequisicaoObras.Name = "mskcdRequisicaoObras"
        Me.mskcdRequisicaoObras.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdRequisicaoObras.Size = New System.Drawing.Size(107, 20)
        Me.mskcdRequisicaoObras.TabIndex = 11
        '
        'mskcdPedidoBens
        '
        Me.mskcdPedidoBens.Caption = "Pedido Compra:"
        Me.mskcdPedidoBens.ConsiderNullAsZero = False
        Me.mskcdPedidoBens.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdPedidoBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPedidoBens.HelpButton = True
        Me.mskcdPedidoBens.HelpContextID = 4
        Me.mskcdPedidoBens.KeyPreview = True
        Me.mskcdPedidoBens.Location = New System.Drawing.Point(357, 58)
        Me.mskcdPedidoBens.Mask = "##"
        Me.mskcdPedidoBens.Name = "mskcdPedidoBens"
        Me.mskcdPedidoBens.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdPedidoBens.Size = New System.Drawing.Size(127, 20)
        Me.mskcdPedidoBens.TabIndex = 10
        '
        'mskcdPedidoObras
        '
        Me.mskcdPedidoObras.Caption = "Pedido Compra:"
        Me.mskcdPedidoObras.ConsiderNullAsZero = False
        Me.mskcdPedidoObras.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdPedidoObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPedidoObras.HelpButton = True
        Me.mskcdPedidoObras.HelpContextID = 4
        Me.mskcdPedidoObras.KeyPreview = True
        Me.mskcdPedidoObras.Location = New System.Drawing.Point(357, 138)
        Me.mskcdPedidoObras.Mask = "##"
        Me.mskcdPedidoObras.Name = "mskcdPedidoObras"
        Me.mskcdPedidoObras.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdPedidoObras.Size = New System.Drawing.Size(127, 20)
        Me.mskcdPedidoObras.TabIndex = 12
        '
        'mskNotaRecebimento
        '
        Me.mskNotaRecebimento.Caption = "Nota de Recebimento:"
        Me.mskNotaRecebimento.ConsiderNullAsZero = False
        Me.mskNotaRecebimento.DataType = SUControls.SUMaskDataType.Integer
        Me.mskNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNotaRecebimento.HelpButton = True
        Me.mskNotaRecebimento.HelpContextID = 4
        Me.mskNotaRecebimento.KeyPreview = True
        Me.mskNotaRecebimento.Location = New System.Drawing.Point(4, 240)
        Me.mskNotaRecebimento.Mask = "##"
        Me.mskNotaRecebimento.Name = "mskNotaRecebimento"
        Me.mskNotaRecebimento.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskNotaRecebimento.Size = New System.Drawing.Size(159, 20)
        Me.mskNotaRecebimento.TabIndex = 8
        '
        'lblNotaRecebimento
        '
        Me.lblNotaRecebimento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotaRecebimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotaRecebimento.Location = New System.Drawing.Point(164, 244)
        Me.lblNotaRecebimento.Name = "lblNotaRecebimento"
        Me.lblNotaRecebimento.Size = New System.Drawing.Size(151, 13)
        Me.lblNotaRecebimento.TabIndex = 162
        '
        'lblnmPedidoObras
        '
        Me.lblnmPedidoObras.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmPedidoObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmPedidoObras.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmPedidoObras.Location = New System.Drawing.Point(485, 142)
        Me.lblnmPedidoObras.Name = "lblnmPedidoObras"
        Me.lblnmPedidoObras.Size = New System.Drawing.Size(151, 13)
        Me.lblnmPedidoObras.TabIndex = 134
        '
        'lblnmPedidoBens
        '
        Me.lblnmPedidoBens.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmPedidoBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmPedidoBens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmPedidoBens.Location = New System.Drawing.Point(485, 62)
        Me.lblnmPedidoBens.Name = "lblnmPedidoBens"
        Me.lblnmPedidoBens.Size = New System.Drawing.Size(151, 13)
        Me.lblnmPedidoBens.TabIndex = 133
        '
        'lblnmRequisicaoObras
        '
        Me.lblnmRequisicaoObras.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmRequisicaoObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmRequisicaoObras.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmRequisicaoObras.Location = New System.Drawing.Point(485, 118)
        Me.lblnmRequisicaoObras.Name = "lblnmRequisicaoObras"
        Me.lblnmRequisicaoObras.Size = New System.Drawing.Size(151, 13)
        Me.lblnmRequisicaoObras.TabIndex = 132
        '
        'lblnmRequisicaoBens
        '
        Me.lblnmRequisicaoBens.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmRequisicaoBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmRequisicaoBens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmRequisicaoBens.Location = New System.Drawing.Point(485, 38)
        Me.lblnmRequisicaoBens.Name = "lblnmRequisicaoBens"
        Me.lblnmRequisicaoBens.Size = New System.Drawing.Size(151, 13)
        Me.lblnmRequisicaoBens.TabIndex = 131
        '
        'lblnmEtiquetaMaterial
        '
        Me.lblnmEtiquetaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmEtiquetaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmEtiquetaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmEtiquetaMaterial.Location = New System.Drawing.Point(163, 219)
        Me.lblnmEtiquetaMaterial.Name = "lblnmEtiquetaMaterial"
        Me.lblnmEtiquetaMaterial.Size = New System.Drawing.Size(151, 13)
        Me.lblnmEtiquetaMaterial.TabIndex = 130
        '
        'lblnmAcerto
        '
        Me.lblnmAcerto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmAcerto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmAcerto.Location = New System.Drawing.Point(163, 193)
        Me.lblnmAcerto.Name = "lblnmAcerto"
        Me.lblnmAcerto.Size = New System.Drawing.Size(151, 13)
        Me.lblnmAcerto.TabIndex = 129
        '
        'lblnmPedido
        '
        Me.lblnmPedido.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmPedido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmPedido.Location = New System.Drawing.Point(163, 89)
        Me.lblnmPedido.Name = "lblnmPedido"
        Me.lblnmPedido.Size = New System.Drawing.Size(151, 13)
        Me.lblnmPedido.TabIndex = 128
        '
        'lblnmTransferencia
        '
        Me.lblnmTransferencia.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmTransferencia.Location = New System.Drawing.Point(163, 166)
        Me.lblnmTransferencia.Name = "lblnmTransferencia"
        Me.lblnmTransferencia.Size = New System.Drawing.Size(151, 13)
        Me.lblnmTransferencia.TabIndex = 127
        '
        'lblnmDevNota
        '
        Me.lblnmDevNota.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmDevNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmDevNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmDevNota.Location = New System.Drawing.Point(163, 140)
        Me.lblnmDevNota.Name = "lblnmDevNota"
        Me.lblnmDevNota.Size = New System.Drawing.Size(151, 13)
        Me.lblnmDevNota.TabIndex = 126
        '
        'lblnmDevRequisicao
        '
        Me.lblnmDevRequisicao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmDevRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmDevRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmDevRequisicao.Location = New System.Drawing.Point(163, 114)
        Me.lblnmDevRequisicao.Name = "lblnmDevRequisicao"
        Me.lblnmDevRequisicao.Size = New System.Drawing.Size(151, 13)
        Me.lblnmDevRequisicao.TabIndex = 125
        '
        'lblnmRecibo
        '
        Me.lblnmRecibo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmRecibo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmRecibo.Location = New System.Drawing.Point(163, 62)
        Me.lblnmRecibo.Name = "lblnmRecibo"
        Me.lblnmRecibo.Size = New System.Drawing.Size(151, 13)
        Me.lblnmRecibo.TabIndex = 124
        '
        'lblnmRequisicao
        '
        Me.lblnmRequisicao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmRequisicao.Location = New System.Drawing.Point(163, 37)
        Me.lblnmRequisicao.Name = "lblnmRequisicao"
        Me.lblnmRequisicao.Size = New System.Drawing.Size(151, 13)
        Me.lblnmRequisicao.TabIndex = 123
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(96, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(111, 13)
        Me.Label15.TabIndex = 122
        Me.Label15.Text = "Materiais de Consumo"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(452, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(90, 13)
        Me.Label19.TabIndex = 121
        Me.Label19.Text = "Bens Patrimoniais"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(456, 94)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 13)
        Me.Label21.TabIndex = 120
        Me.Label21.Text = "Obras e Serviços"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SSTab_TabPage2
        '
        Me.SSTab_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage2.Controls.Add(Me.picPagina3)
        Me.SSTab_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.SSTab_TabPage2.Name = "SSTab_TabPage2"
        Me.SSTab_TabPage2.Size = New System.Drawing.Size(732, 341)
        Me.SSTab_TabPage2.TabIndex = 2
        Me.SSTab_TabPage2.Text = "Numeração"
        '
        'picPagina3
        '
        Me.picPagina3.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina3.BorderStyle = VBLibrary.VB6BorderStyleConstants.Fixed_Single
        Me.picPagina3.Controls.Add(Me.FraNumeracao2)
        Me.picPagina3.Controls.Add(Me.FraNumeracao1)
        Me.picPagina3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina3.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina3.Location = New System.Drawing.Point(6, 13)
        Me.picPagina3.Name = "picPagina3"
        Me.picPagina3.Size = New System.Drawing.Size(697, 258)
        Me.picPagina3.TabIndex = 118
        '
        'FraNumeracao2
        '
        Me.FraNumeracao2.BackColor = System.Drawing.SystemColors.Control
        Me.FraNumeracao2.Controls.Add(Me.SuTabAssist2)
        Me.FraNumeracao2.Controls.Add(Me.trgNotaRecebimento)
        Me.FraNumeracao2.Controls.Add(Me.mskAno)
        Me.FraNumeracao2.Controls.Add(Me.chkNotaRecebimento)
        Me.FraNumeracao2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraNumeracao2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraNumeracao2.Location = New System.Drawing.Point(312, 4)
        Me.FraNumeracao2.Name = "FraNumeracao2"
        Me.FraNumeracao2.Size = New System.Drawing.Size(377, 249)
        Me.FraNumeracao2.TabIndex = 152
        Me.FraNumeracao2.TabStop = False
        '
        'SuTabAssist2
        '
        Me.SuTabAssist2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SuTabAssist2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuTabAssist2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuTabAssist2.Location = New System.Drawing.Point(317, 36)
        Me.SuTabAssist2.Name = "SuTabAssist2"
        Me.SuTabAssist2.Size = New System.Drawing.Size(52, 13)
        Me.SuTabAssist2.TabIndex = 10
        Me.SuTabAssist2.TabObject = "SSTab"
        Me.SuTabAssist2.TabPage = CType(2, Short)
        '
        'trgNotaRecebimento
        '
        Me.trgNotaRecebimento.AutoRedraw = True
        Me.trgNotaRecebimento.BackColor = System.Drawing.Color.White
        Me.trgNotaRecebimento.Editable = True
        Me.trgNotaRecebimento.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgNotaRecebimento.Header = "Almoxarifado"
        Me.trgNotaRecebimento.HelpContextID = 510
        Me.trgNotaRecebimento.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn1.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn1.Header = "Código"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn1.Length = 4
        SUGridColumn1.Mask = "####"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 6
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Left_LeftJustify
        SUGridColumn2.Header = "Descrição"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left_LeftJustify
        SUGridColumn2.Mask = "&&&&&"
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn2.ToolTipType = SUControls.SUGridToolTipType.Value
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 35
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn3.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Número"
        SUGridColumn3.LeaveIfEmpty = True
        SUGridColumn3.LeaveIfZero = True
        SUGridColumn3.Mask = "####0"
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 6
        SUGridColumn3.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn1)
        SUGridLayout2.Columns.Add(SUGridColumn2)
        SUGridLayout2.Columns.Add(SUGridColumn3)
        Me.trgNotaRecebimento.Layouts.Add(SUGridLayout2)
        Me.trgNotaRecebimento.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgNotaRecebimento.Location = New System.Drawing.Point(44, 64)
        Me.trgNotaRecebimento.Name = "trgNotaRecebimento"
        Me.trgNotaRecebimento.SelectedBackColor = System.Drawing.SystemColors.Info
        Me.trgNotaRecebimento.SelectedForeColor = System.Drawing.SystemColors.WindowFrame
        Me.trgNotaRecebimento.Size = New System.Drawing.Size(325, 175)
        Me.trgNotaRecebimento.TabIndex = 2
        Me.trgNotaRecebimento.UserLayout = False
        '
        'mskAno
        '
        Me.mskAno.Caption = "Ano:"
        Me.mskAno.ConsiderNullAsZero = False
        Me.mskAno.DataType = SUControls.SUMaskDataType.Integer
        Me.mskAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAno.HelpContextID = 41
        Me.mskAno.KeyPreview = True
        Me.mskAno.Location = New System.Drawing.Point(12, 36)
        Me.mskAno.Mask = "####"
        Me.mskAno.Name = "mskAno"
        Me.mskAno.Size = New System.Drawing.Size(69, 21)
        Me.mskAno.TabIndex = 8
        '
        'chkNotaRecebimento
        '
        Me.chkNotaRecebimento.BackColor = System.Drawing.SystemColors.Control
        Me.chkNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNotaRecebimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNotaRecebimento.HelpContextID = 40
        Me.chkNotaRecebimento.Location = New System.Drawing.Point(44, 16)
        Me.chkNotaRecebimento.Name = "chkNotaRecebimento"
        Me.chkNotaRecebimento.Size = New System.Drawing.Size(239, 18)
        Me.chkNotaRecebimento.TabIndex = 7
        Me.chkNotaRecebimento.Text = "Número da Ordem da Nota de Rece&bimento"
        Me.chkNotaRecebimento.UseVisualStyleBackColor = False
        '
        'FraNumeracao1
        '
        Me.FraNumeracao1.BackColor = System.Drawing.SystemColors.Control
        Me.FraNumeracao1.Controls.Add(Me.Frame18)
        Me.FraNumeracao1.Controls.Add(Me.Frame17)
        Me.FraNumeracao1.Controls.Add(Me.Frame16)
        Me.FraNumeracao1.Controls.Add(Me.Frame15)
        Me.FraNumeracao1.Controls.Add(Me.Frame14)
        Me.FraNumeracao1.Controls.Add(Me.Frame13)
        Me.FraNumeracao1.Controls.Add(Me.Frame12)
        Me.FraNumeracao1.Controls.Add(Me.lblTransferencia)
        Me.FraNumeracao1.Controls.Add(Me.lblPedidoCompra)
        Me.FraNumeracao1.Controls.Add(Me.lblReciboEntrega)
        Me.FraNumeracao1.Controls.Add(Me.lblAcertoInventario)
        Me.FraNumeracao1.Controls.Add(Me.lblDevolucaoNota)
        Me.FraNumeracao1.Controls.Add(Me.lblDevolucaoRequisicao)
        Me.FraNumeracao1.Controls.Add(Me.lblRequisicao)
        Me.FraNumeracao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraNumeracao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraNumeracao1.Location = New System.Drawing.Point(12, 4)
        Me.FraNumeracao1.Name = "FraNumeracao1"
        Me.FraNumeracao1.Size = New System.Drawing.Size(291, 249)
        Me.FraNumeracao1.TabIndex = 0
        Me.FraNumeracao1.TabStop = False
        '
        'Frame18
        '
        Me.Frame18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame18.Controls.Add(Me.optTransferenciaGeral)
        Me.Frame18.Controls.Add(Me.optTransferenciaAno)
        Me.Frame18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame18.Location = New System.Drawing.Point(148, 208)
        Me.Frame18.Name = "Frame18"
        Me.Frame18.Size = New System.Drawing.Size(137, 29)
        Me.Frame18.TabIndex = 6
        Me.Frame18.TabStop = False
        '
        'optTransferenciaGeral
        '
        Me.optTransferenciaGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optTransferenciaGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTransferenciaGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTransferenciaGeral.HelpContextID = 5
        Me.optTransferenciaGeral.Location = New System.Drawing.Point(4, 9)
        Me.optTransferenciaGeral.Name = "optTransferenciaGeral"
        Me.optTransferenciaGeral.Size = New System.Drawing.Size(58, 16)
        Me.optTransferenciaGeral.TabIndex = 6
        Me.optTransferenciaGeral.TabStop = True
        Me.optTransferenciaGeral.Text = "Geral"
        Me.optTransferenciaGeral.UseVisualStyleBackColor = False
        '
        'optTransferenciaAno
        '
        Me.optTransferenciaAno.BackColor = System.Drawing.SystemColors.Control
        Me.optTransferenciaAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTransferenciaAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTransferenciaAno.HelpContextID = 5
        Me.optTransferenciaAno.Location = New System.Drawing.Point(66, 9)
        Me.optTransferenciaAno.Name = "optTransferenciaAno"
        Me.optTransferenciaAno.Size = New System.Drawing.Size(65, 16)
        Me.optTransferenciaAno.TabIndex = 47
        Me.optTransferenciaAno.TabStop = True
        Me.optTransferenciaAno.Text = "Por ano"
        Me.optTransferenciaAno.UseVisualStyleBackColor = False
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame17.Controls.Add(Me.optPedidoGeral)
        Me.Frame17.Controls.Add(Me.optPedidoAno)
        Me.Frame17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame17.Location = New System.Drawing.Point(148, 176)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.Size = New System.Drawing.Size(137, 29)
        Me.Frame17.TabIndex = 5
        Me.Frame17.TabStop = False
        '
        'optPedidoGeral
        '
        Me.optPedidoGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optPedidoGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPedidoGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPedidoGeral.HelpContextID = 5
        Me.optPedidoGeral.Location = New System.Drawing.Point(4, 9)
        Me.optPedidoGeral.Name = "optPedidoGeral"
        Me.optPedidoGeral.Size = New System.Drawing.Size(58, 16)
        Me.optPedidoGeral.TabIndex = 5
        Me.optPedidoGeral.TabStop = True
        Me.optPedidoGeral.Text = "Geral"
        Me.optPedidoGeral.UseVisualStyleBackColor = False
        '
        'optPedidoAno
        '
        Me.optPedidoAno.BackColor = System.Drawing.SystemColors.Control
        Me.optPedidoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPedidoAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPedidoAno.HelpContextID = 5
        Me.optPedidoAno.Location = New System.Drawing.Point(66, 10)
        Me.optPedidoAno.Name = "optPedidoAno"
        Me.optPedidoAno.Size = New System.Drawing.Size(63, 16)
        Me.optPedidoAno.TabIndex = 158
        Me.optPedidoAno.TabStop = True
        Me.optPedidoAno.Text = "Por ano"
        Me.optPedidoAno.UseVisualStyleBackColor = False
        '
        'Frame16
        '
        Me.Frame16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame16.Controls.Add(Me.optReciboGeral)
        Me.Frame16.Controls.Add(Me.optReciboAno)
        Me.Frame16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame16.Location = New System.Drawing.Point(148, 140)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.Size = New System.Drawing.Size(137, 29)
        Me.Frame16.TabIndex = 4
        Me.Frame16.TabStop = False
        '
        'optReciboGeral
        '
        Me.optReciboGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optReciboGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optReciboGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReciboGeral.HelpContextID = 5
        Me.optReciboGeral.Location = New System.Drawing.Point(4, 9)
        Me.optReciboGeral.Name = "optReciboGeral"
        Me.optReciboGeral.Size = New System.Drawing.Size(56, 15)
        Me.optReciboGeral.TabIndex = 4
        Me.optReciboGeral.TabStop = True
        Me.optReciboGeral.Text = "Geral"
        Me.optReciboGeral.UseVisualStyleBackColor = False
        '
        'optReciboAno
        '
        Me.optReciboAno.BackColor = System.Drawing.SystemColors.Control
        Me.optReciboAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optReciboAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReciboAno.HelpContextID = 5
        Me.optReciboAno.Location = New System.Drawing.Point(66, 9)
        Me.optReciboAno.Name = "optReciboAno"
        Me.optReciboAno.Size = New System.Drawing.Size(63, 16)
        Me.optReciboAno.TabIndex = 157
        Me.optReciboAno.TabStop = True
        Me.optReciboAno.Text = "Por ano"
        Me.optReciboAno.UseVisualStyleBackColor = False
        '
        'Frame15
        '
        Me.Frame15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame15.Controls.Add(Me.optAcertoGeral)
        Me.Frame15.Controls.Add(Me.optAcertoAno)
        Me.Frame15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame15.Location = New System.Drawing.Point(148, 108)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Size = New System.Drawing.Size(137, 29)
        Me.Frame15.TabIndex = 3
        Me.Frame15.TabStop = False
        '
        'optAcertoGeral
        '
        Me.optAcertoGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optAcertoGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAcertoGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAcertoGeral.HelpContextID = 5
        Me.optAcertoGeral.Location = New System.Drawing.Point(4, 10)
        Me.optAcertoGeral.Name = "optAcertoGeral"
        Me.optAcertoGeral.Size = New System.Drawing.Size(56, 15)
        Me.optAcertoGeral.TabIndex = 3
        Me.optAcertoGeral.TabStop = True
        Me.optAcertoGeral.Text = "Geral"
        Me.optAcertoGeral.UseVisualStyleBackColor = False
        '
        'optAcertoAno
        '
        Me.optAcertoAno.BackColor = System.Drawing.SystemColors.Control
        Me.optAcertoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAcertoAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAcertoAno.HelpContextID = 5
        Me.optAcertoAno.Location = New System.Drawing.Point(66, 10)
        Me.optAcertoAno.Name = "optAcertoAno"
        Me.optAcertoAno.Size = New System.Drawing.Size(63, 16)
        Me.optAcertoAno.TabIndex = 41
        Me.optAcertoAno.TabStop = True
        Me.optAcertoAno.Text = "Por ano"
        Me.optAcertoAno.UseVisualStyleBackColor = False
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame14.Controls.Add(Me.optDevNotaGeral)
        Me.Frame14.Controls.Add(Me.optDevNotaAno)
        Me.Frame14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(148, 75)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Size = New System.Drawing.Size(137, 29)
        Me.Frame14.TabIndex = 2
        Me.Frame14.TabStop = False
        '
        'optDevNotaGeral
        '
        Me.optDevNotaGeral.BackColor = System.Drawing.SystemColors.Control
        Me.optDevNotaGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDevNotaGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDevNotaGeral.HelpContextID = 5
        Me.optDevNotaGeral.Location = New System.Drawing.Point(4, 9)
        Me.optDevNotaGeral.Name = "optDevNotaGeral"
        Me.optDevNotaGeral.Size = New System.Drawing.Size(55, 16)
        Me.optDevNotaGeral.TabIndex = 2
        Me.optDevNotaGeral.TabStop = True
        Me.optDevNotaGeral.Text = "Geral"
        Me.optDevNotaGeral.UseVisualStyleBackColor = False
        '
        'optDevNotaAno
        '
        Me.optDevNotaAno.BackColor = System.Drawing.SystemColors.Control
        Me.optDevNotaAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDevNotaAno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDevNotaAno.HelpContextID = 5
        Me.optDevNotaAno.Location = New System.Drawing.Point(66, 9)
        Me.optDevNotaAno.Name = "optDevNotaAno"
        Me.optDevNotaAno.Size = New System.Drawing.Size(62, 16)
        Me.optDevNotaAno.TabIndex = 39
        Me.optDevNotaAno.TabStop = True
        Me.optDevNotaAno.Text = "Por ano"
        Me.optDevNotaAno.UseVisualStyleBackColor = False
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame13.Controls.Add(Me.optDevRequisicaoGeral)
    End Sub
End Class
