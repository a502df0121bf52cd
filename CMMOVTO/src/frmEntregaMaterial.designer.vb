<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntregaMaterial
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Visual Basic Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Visual Basic Form Designer
    'It can be modified using the Visual Basic Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntregaMaterial))
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.chkCarregaItens = New SUControls.SUCheckBox()
        Me.chkOrdena = New SUControls.SUCheckBox()
        Me.chkLocal = New SUControls.SUCheckBox()
        Me.chkClasse = New SUControls.SUCheckBox()
        Me.picResto = New SUControls.SUPictureBox()
        Me.ocxButtonInfo = New SUControls.SUFocuslessButton()
        Me.chkZerarSaldoRemanescente = New SUControls.SUCheckBox()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtvlCustoMedio = New SUControls.SUMask()
        Me.txtqtdeFornecida = New SUControls.SUMask()
        Me.txtsldQuantidade = New SUControls.SUMask()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.txtqtdeEntregar = New SUControls.SUMask()
        Me.lblDsObservacao = New SUControls.SULabel()
        Me.lblDsObservacaoInd = New SUControls.SULabel()
        Me.lblDsOrgaoReq = New SUControls.SULabel()
        Me.lblDsOrgaoReqInd = New SUControls.SULabel()
        Me.Label11 = New SUControls.SULabel()
        Me.lblDsUnidade = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.mskdtRequisicao = New SUControls.SUMask()
        Me.txtnrRecibo = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.txtnrRequisicaoEntregue = New SUControls.SUMask()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeFornecida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeEntregar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicaoEntregue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkCarregaItens
        '
        Me.chkCarregaItens.BackColor = System.Drawing.SystemColors.Control
        Me.chkCarregaItens.Checked = True
        Me.chkCarregaItens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCarregaItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCarregaItens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCarregaItens.Location = New System.Drawing.Point(692, 37)
        Me.chkCarregaItens.Name = "chkCarregaItens"
        Me.chkCarregaItens.Size = New System.Drawing.Size(113, 20)
        Me.chkCarregaItens.TabIndex = 4
        Me.chkCarregaItens.Text = "&Carrega Itens"
        Me.chkCarregaItens.UseVisualStyleBackColor = False
        '
        'chkOrdena
        '
        Me.chkOrdena.BackColor = System.Drawing.SystemColors.Control
        Me.chkOrdena.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrdena.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOrdena.Location = New System.Drawing.Point(523, 37)
        Me.chkOrdena.Name = "chkOrdena"
        Me.chkOrdena.Size = New System.Drawing.Size(117, 20)
        Me.chkOrdena.TabIndex = 3
        Me.chkOrdena.Text = "&Ordem Alfabética"
        Me.chkOrdena.UseVisualStyleBackColor = False
        '
        'chkLocal
        '
        Me.chkLocal.BackColor = System.Drawing.SystemColors.Control
        Me.chkLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocal.Location = New System.Drawing.Point(331, 37)
        Me.chkLocal.Name = "chkLocal"
        Me.chkLocal.Size = New System.Drawing.Size(143, 20)
        Me.chkLocal.TabIndex = 2
        Me.chkLocal.TabStop = False
        Me.chkLocal.Text = "Imprime Loc&al Físico"
        Me.chkLocal.UseVisualStyleBackColor = False
        '
        'chkClasse
        '
        Me.chkClasse.BackColor = System.Drawing.SystemColors.Control
        Me.chkClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClasse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClasse.Location = New System.Drawing.Point(162, 37)
        Me.chkClasse.Name = "chkClasse"
        Me.chkClasse.Size = New System.Drawing.Size(137, 20)
        Me.chkClasse.TabIndex = 1
        Me.chkClasse.TabStop = False
        Me.chkClasse.Text = "Im&prime Classificação"
        Me.chkClasse.UseVisualStyleBackColor = False
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picResto.Controls.Add(Me.ocxButtonInfo)
        Me.picResto.Controls.Add(Me.chkZerarSaldoRemanescente)
        Me.picResto.Controls.Add(Me.mskcdMaterial)
        Me.picResto.Controls.Add(Me.txtvlCustoMedio)
        Me.picResto.Controls.Add(Me.txtqtdeFornecida)
        Me.picResto.Controls.Add(Me.txtsldQuantidade)
        Me.picResto.Controls.Add(Me.trgMaterial)
        Me.picResto.Controls.Add(Me.txtqtdeEntregar)
        Me.picResto.Controls.Add(Me.lblDsObservacao)
        Me.picResto.Controls.Add(Me.lblDsObservacaoInd)
        Me.picResto.Controls.Add(Me.lblDsOrgaoReq)
        Me.picResto.Controls.Add(Me.lblDsOrgaoReqInd)
        Me.picResto.Controls.Add(Me.Label11)
        Me.picResto.Controls.Add(Me.lblDsUnidade)
        Me.picResto.Controls.Add(Me.lbldaMaterial)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(5, 135)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(810, 433)
        Me.picResto.TabIndex = 15
        '
        'ocxButtonInfo
        '
        Me.ocxButtonInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ocxButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ocxButtonInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxButtonInfo.Image = CType(resources.GetObject("ocxButtonInfo.Image"), System.Drawing.Image)
        Me.ocxButtonInfo.Location = New System.Drawing.Point(552, 79)
        Me.ocxButtonInfo.Name = "ocxButtonInfo"
        Me.ocxButtonInfo.Picture = CType(resources.GetObject("ocxButtonInfo.Picture"), System.Drawing.Image)
        Me.ocxButtonInfo.Size = New System.Drawing.Size(17, 18)
        Me.ocxButtonInfo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.ocxButtonInfo.TabIndex = 14
        Me.ocxButtonInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ocxButtonInfo.UseVisualStyleBackColor = False
        '
        'chkZerarSaldoRemanescente
        '
        Me.chkZerarSaldoRemanescente.BackColor = System.Drawing.SystemColors.Control
        Me.chkZerarSaldoRemanescente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZerarSaldoRemanescente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkZerarSaldoRemanescente.Location = New System.Drawing.Point(269, 80)
        Me.chkZerarSaldoRemanescente.Name = "chkZerarSaldoRemanescente"
        Me.chkZerarSaldoRemanescente.Size = New System.Drawing.Size(297, 20)
        Me.chkZerarSaldoRemanescente.TabIndex = 9
        Me.chkZerarSaldoRemanescente.Text = "Cancelar o Saldo Pendente da Quantidade Requisitada"
        Me.chkZerarSaldoRemanescente.UseVisualStyleBackColor = False
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(108, 40)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMaterial.Size = New System.Drawing.Size(180, 20)
        Me.mskcdMaterial.TabIndex = 4
        '
        'txtvlCustoMedio
        '
        Me.txtvlCustoMedio.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlCustoMedio.Caption = "Custo Médio:"
        Me.txtvlCustoMedio.ConsiderNullAsZero = False
        Me.txtvlCustoMedio.Enabled = False
        Me.txtvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlCustoMedio.KeyPreview = True
        Me.txtvlCustoMedio.Location = New System.Drawing.Point(84, 104)
        Me.txtvlCustoMedio.MaxLength = 13
        Me.txtvlCustoMedio.Name = "txtvlCustoMedio"
        Me.txtvlCustoMedio.Size = New System.Drawing.Size(182, 20)
        Me.txtvlCustoMedio.TabIndex = 11
        Me.txtvlCustoMedio.Tag = "N 6, 4"
        '
        'txtqtdeFornecida
        '
        Me.txtqtdeFornecida.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtqtdeFornecida.Caption = "Quantidade Fornecida:"
        Me.txtqtdeFornecida.ConsiderNullAsZero = False
        Me.txtqtdeFornecida.DataType = SUControls.SUMaskDataType.IntegerNumber
        Me.txtqtdeFornecida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeFornecida.KeyPreview = True
        Me.txtqtdeFornecida.Location = New System.Drawing.Point(40, 80)
        Me.txtqtdeFornecida.Mask = "0"
        Me.txtqtdeFornecida.Name = "txtqtdeFornecida"
        Me.txtqtdeFornecida.Size = New System.Drawing.Size(226, 20)
        Me.txtqtdeFornecida.TabIndex = 8
        Me.txtqtdeFornecida.Tag = ""
        Me.txtqtdeFornecida.ThousandDelimiter = True
        '
        'txtsldQuantidade
        '
        Me.txtsldQuantidade.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtsldQuantidade.Caption = "Saldo do Material:"
        Me.txtsldQuantidade.ConsiderNullAsZero = False
        Me.txtsldQuantidade.DataType = SUControls.SUMaskDataType.IntegerNumber
        Me.txtsldQuantidade.Enabled = False
        Me.txtsldQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidade.KeyPreview = True
        Me.txtsldQuantidade.Location = New System.Drawing.Point(599, 104)
        Me.txtsldQuantidade.Mask = "0"
        Me.txtsldQuantidade.Name = "txtsldQuantidade"
        Me.txtsldQuantidade.Size = New System.Drawing.Size(206, 20)
        Me.txtsldQuantidade.TabIndex = 12
        Me.txtsldQuantidade.Tag = ""
        Me.txtsldQuantidade.ThousandDelimiter = True
        '
        'trgMaterial
        '
        Me.trgMaterial.AllowTabs = False
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn1.Length = 10
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.Default
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 9
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Descrição do Material"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 17
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.Default
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 54
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn3.Header = "Unidade"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.Default
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 12
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn4.DataType = SUControls.SUGridColumnDataType.IntegerNumber
        SuGridColumn4.Header = "Quantidade Fornecida"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.Default
        SuGridColumn4.ThousandDelimiter = True
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 20
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn5.Editable = True
        SuGridColumn5.Header = "Controle"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn5.Mask = "&&&&&"
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.Default
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 12
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn6.DataType = SUControls.SUGridColumnDataType.IntegerNumber
        SuGridColumn6.Header = "Quantidade à Cancelar"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.Default
        SuGridColumn6.ThousandDelimiter = True
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 20
        SuGridColumn6.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        Me.trgMaterial.Layouts.Add(SuGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.[Nothing]
        Me.trgMaterial.Location = New System.Drawing.Point(0, 128)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(804, 302)
        Me.trgMaterial.TabIndex = 13
        Me.trgMaterial.TabStop = False
        '
        'txtqtdeEntregar
        '
        Me.txtqtdeEntregar.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtqtdeEntregar.Caption = "Quantidade a Entregar:"
        Me.txtqtdeEntregar.ConsiderNullAsZero = False
        Me.txtqtdeEntregar.DataType = SUControls.SUMaskDataType.IntegerNumber
        Me.txtqtdeEntregar.Enabled = False
        Me.txtqtdeEntregar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeEntregar.KeyPreview = True
        Me.txtqtdeEntregar.Location = New System.Drawing.Point(575, 80)
        Me.txtqtdeEntregar.Mask = "0"
        Me.txtqtdeEntregar.Name = "txtqtdeEntregar"
        Me.txtqtdeEntregar.Size = New System.Drawing.Size(230, 20)
        Me.txtqtdeEntregar.TabIndex = 10
        Me.txtqtdeEntregar.Tag = ""
        Me.txtqtdeEntregar.ThousandDelimiter = True
        '
        'lblDsObservacao
        '
        Me.lblDsObservacao.BackColor = System.Drawing.Color.Blue
        Me.lblDsObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsObservacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsObservacao.Location = New System.Drawing.Point(157, 4)
        Me.lblDsObservacao.Name = "lblDsObservacao"
        Me.lblDsObservacao.Size = New System.Drawing.Size(645, 13)
        Me.lblDsObservacao.TabIndex = 1
        '
        'lblDsObservacaoInd
        '
        Me.lblDsObservacaoInd.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsObservacaoInd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsObservacaoInd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsObservacaoInd.Location = New System.Drawing.Point(41, 4)
        Me.lblDsObservacaoInd.Name = "lblDsObservacaoInd"
        Me.lblDsObservacaoInd.Size = New System.Drawing.Size(113, 15)
        Me.lblDsObservacaoInd.TabIndex = 0
        Me.lblDsObservacaoInd.Text = "Observação:"
        Me.lblDsObservacaoInd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDsOrgaoReq
        '
        Me.lblDsOrgaoReq.BackColor = System.Drawing.Color.Blue
        Me.lblDsOrgaoReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsOrgaoReq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsOrgaoReq.Location = New System.Drawing.Point(157, 24)
        Me.lblDsOrgaoReq.Name = "lblDsOrgaoReq"
        Me.lblDsOrgaoReq.Size = New System.Drawing.Size(645, 13)
        Me.lblDsOrgaoReq.TabIndex = 3
        '
        'lblDsOrgaoReqInd
        '
        Me.lblDsOrgaoReqInd.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsOrgaoReqInd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsOrgaoReqInd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsOrgaoReqInd.Location = New System.Drawing.Point(41, 24)
        Me.lblDsOrgaoReqInd.Name = "lblDsOrgaoReqInd"
        Me.lblDsOrgaoReqInd.Size = New System.Drawing.Size(113, 15)
        Me.lblDsOrgaoReqInd.TabIndex = 2
        Me.lblDsOrgaoReqInd.Text = "Órgão Requisitante:"
        Me.lblDsOrgaoReqInd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(40, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(113, 15)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Unidade de Medida:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.Color.Blue
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(157, 63)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(135, 13)
        Me.lblDsUnidade.TabIndex = 7
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(296, 44)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(506, 13)
        Me.lbldaMaterial.TabIndex = 5
        '
        'mskdtRequisicao
        '
        Me.mskdtRequisicao.Caption = "Data da Requisição:"
        Me.mskdtRequisicao.ConsiderNullAsZero = False
        Me.mskdtRequisicao.DataType = SUControls.SUMaskDataType.Day
        Me.mskdtRequisicao.Enabled = False
        Me.mskdtRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtRequisicao.KeyPreview = True
        Me.mskdtRequisicao.Location = New System.Drawing.Point(623, 88)
        Me.mskdtRequisicao.Mask = "DD/MM/YYYY"
        Me.mskdtRequisicao.Name = "mskdtRequisicao"
        Me.mskdtRequisicao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtRequisicao.Size = New System.Drawing.Size(187, 20)
        Me.mskdtRequisicao.TabIndex = 10
        '
        'txtnrRecibo
        '
        Me.txtnrRecibo.Caption = "Número do Recibo de Entrega:"
        Me.txtnrRecibo.ConsiderNullAsZero = False
        Me.txtnrRecibo.Enabled = False
        Me.txtnrRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRecibo.HelpButton = True
        Me.txtnrRecibo.KeyPreview = True
        Me.txtnrRecibo.Location = New System.Drawing.Point(5, 109)
        Me.txtnrRecibo.MaxLength = 15
        Me.txtnrRecibo.Name = "txtnrRecibo"
        Me.txtnrRecibo.Size = New System.Drawing.Size(336, 20)
        Me.txtnrRecibo.TabIndex = 11
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(41, 87)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 8
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.Day
        Me.mskdtEmissao.Enabled = False
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(639, 112)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 12
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.Day
        Me.mskdtMovimento.Enabled = False
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(627, 62)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 7
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.IntegerNumber
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(89, 63)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(130, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "I"
        SuButtonBarButton3.[Default] = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.[Default] = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(817, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'txtnrRequisicaoEntregue
        '
        Me.txtnrRequisicaoEntregue.ConsiderNullAsZero = False
        Me.txtnrRequisicaoEntregue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicaoEntregue.HelpButton = True
        Me.txtnrRequisicaoEntregue.KeyPreview = True
        Me.txtnrRequisicaoEntregue.Location = New System.Drawing.Point(331, 87)
        Me.txtnrRequisicaoEntregue.MaxLength = 32767
        Me.txtnrRequisicaoEntregue.Name = "txtnrRequisicaoEntregue"
        Me.txtnrRequisicaoEntregue.Size = New System.Drawing.Size(29, 20)
        Me.txtnrRequisicaoEntregue.TabIndex = 9
        Me.txtnrRequisicaoEntregue.TabStop = False
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.Blue
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(221, 68)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(192, 13)
        Me.lbldsAlmoxarifado.TabIndex = 6
        '
        'frmEntregaMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(817, 570)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkCarregaItens)
        Me.Controls.Add(Me.chkOrdena)
        Me.Controls.Add(Me.chkLocal)
        Me.Controls.Add(Me.chkClasse)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.mskdtRequisicao)
        Me.Controls.Add(Me.txtnrRecibo)
        Me.Controls.Add(Me.txtnrRequisicao)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.txtnrRequisicaoEntregue)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 202020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(36, 77)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmEntregaMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Entrega de Materiais"
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeFornecida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeEntregar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicaoEntregue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkCarregaItens As SUControls.SUCheckBox
    Public WithEvents chkOrdena As SUControls.SUCheckBox
    Public WithEvents chkLocal As SUControls.SUCheckBox
    Public WithEvents chkClasse As SUControls.SUCheckBox
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtvlCustoMedio As SUControls.SUMask
    Public WithEvents txtqtdeFornecida As SUControls.SUMask
    Public WithEvents txtsldQuantidade As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public WithEvents txtqtdeEntregar As SUControls.SUMask
    Public WithEvents lblDsObservacao As SUControls.SULabel
    Public WithEvents lblDsObservacaoInd As SUControls.SULabel
    Public WithEvents lblDsOrgaoReq As SUControls.SULabel
    Public WithEvents lblDsOrgaoReqInd As SUControls.SULabel
    Public WithEvents Label11 As SUControls.SULabel
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents mskdtRequisicao As SUControls.SUMask
    Public WithEvents txtnrRecibo As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents txtnrRequisicaoEntregue As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents chkZerarSaldoRemanescente As SUControls.SUCheckBox
    Public WithEvents ocxButtonInfo As SUControls.SUFocuslessButton
End Class
