<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDevolucaoNota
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDevolucaoNota))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.picResto = New SUControls.SUPictureBox()
        Me.txtnrDevolucaoEntrega = New SUControls.SUMask()
        Me.msknrNota = New SUControls.SUMask()
        Me.mskdtNota = New SUControls.SUMask()
        Me.txtsgUnidade = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtvlCustoItem = New SUControls.SUMask()
        Me.txtqtdeMaterial = New SUControls.SUMask()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.mskcdMotivo = New SUControls.SUMask()
        Me.txtnrSerie = New SUControls.SUMask()
        Me.txtnrDevolucao = New SUControls.SUMask()
        Me.txtrecebefoco = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdFornecedor = New SUControls.SUMask()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.txtnrDevolucaoEntrega, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsgUnidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlCustoItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrDevolucao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtrecebefoco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picResto
        '
        Me.picResto.AutoRedraw = True
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picResto.Controls.Add(Me.txtnrDevolucaoEntrega)
        Me.picResto.Controls.Add(Me.msknrNota)
        Me.picResto.Controls.Add(Me.mskdtNota)
        Me.picResto.Controls.Add(Me.txtsgUnidade)
        Me.picResto.Controls.Add(Me.mskcdMaterial)
        Me.picResto.Controls.Add(Me.txtvlCustoItem)
        Me.picResto.Controls.Add(Me.txtqtdeMaterial)
        Me.picResto.Controls.Add(Me.trgMaterial)
        Me.picResto.Controls.Add(Me.mskcdMotivo)
        Me.picResto.Controls.Add(Me.txtnrSerie)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(0, 135)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(626, 441)
        Me.picResto.TabIndex = 1
        Me.picResto.TabStop = False
        '
        'txtnrDevolucaoEntrega
        '
        Me.txtnrDevolucaoEntrega.Caption = "Devolução da Entrega:"
        Me.txtnrDevolucaoEntrega.ConsiderNullAsZero = False
        Me.txtnrDevolucaoEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrDevolucaoEntrega.KeyPreview = True
        Me.txtnrDevolucaoEntrega.Location = New System.Drawing.Point(29, 48)
        Me.txtnrDevolucaoEntrega.MaxLength = 15
        Me.txtnrDevolucaoEntrega.Name = "txtnrDevolucaoEntrega"
        Me.txtnrDevolucaoEntrega.Size = New System.Drawing.Size(281, 20)
        Me.txtnrDevolucaoEntrega.TabIndex = 10
        '
        'msknrNota
        '
        Me.msknrNota.Alignment = SUControls.SUMaskAlignment.Right
        Me.msknrNota.Caption = "Número da Nota:"
        Me.msknrNota.ConsiderNullAsZero = False
        Me.msknrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrNota.KeyPreview = True
        Me.msknrNota.Location = New System.Drawing.Point(57, 23)
        Me.msknrNota.MaxLength = 15
        Me.msknrNota.Name = "msknrNota"
        Me.msknrNota.Size = New System.Drawing.Size(223, 20)
        Me.msknrNota.TabIndex = 7
        '
        'mskdtNota
        '
        Me.mskdtNota.Caption = "Data da Nota:"
        Me.mskdtNota.ConsiderNullAsZero = False
        Me.mskdtNota.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtNota.Enabled = False
        Me.mskdtNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtNota.KeyPreview = True
        Me.mskdtNota.Location = New System.Drawing.Point(435, 23)
        Me.mskdtNota.Mask = "DD/MM/YYYY"
        Me.mskdtNota.Name = "mskdtNota"
        Me.mskdtNota.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtNota.Size = New System.Drawing.Size(155, 20)
        Me.mskdtNota.TabIndex = 9
        '
        'txtsgUnidade
        '
        Me.txtsgUnidade.Caption = "Unidade:"
        Me.txtsgUnidade.ConsiderNullAsZero = False
        Me.txtsgUnidade.Enabled = False
        Me.txtsgUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsgUnidade.KeyPreview = True
        Me.txtsgUnidade.Location = New System.Drawing.Point(459, 70)
        Me.txtsgUnidade.MaxLength = 32767
        Me.txtsgUnidade.Name = "txtsgUnidade"
        Me.txtsgUnidade.Size = New System.Drawing.Size(110, 20)
        Me.txtsgUnidade.TabIndex = 12
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Código do Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DescriptionLength = 15
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(49, 71)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMaterial.Size = New System.Drawing.Size(402, 20)
        Me.mskcdMaterial.TabIndex = 11
        '
        'txtvlCustoItem
        '
        Me.txtvlCustoItem.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtvlCustoItem.Caption = "Valor do Item:"
        Me.txtvlCustoItem.ConsiderNullAsZero = False
        Me.txtvlCustoItem.Enabled = False
        Me.txtvlCustoItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlCustoItem.KeyPreview = True
        Me.txtvlCustoItem.Location = New System.Drawing.Point(435, 94)
        Me.txtvlCustoItem.MaxLength = 13
        Me.txtvlCustoItem.Name = "txtvlCustoItem"
        Me.txtvlCustoItem.Size = New System.Drawing.Size(186, 20)
        Me.txtvlCustoItem.TabIndex = 14
        Me.txtvlCustoItem.Tag = "N 6, 4"
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.[Long]
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(81, 93)
        Me.txtqtdeMaterial.Mask = "0"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(178, 20)
        Me.txtqtdeMaterial.TabIndex = 13
        Me.txtqtdeMaterial.Tag = ""
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn13.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn13.Header = "Código"
        SuGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn13.Mask = "&&&&&"
        SuGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn13.VListStyle = CType(0, Short)
        SuGridColumn13.Width = 8
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn14.Header = "Descrição"
        SuGridColumn14.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn14.Mask = "&&&&&"
        SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn14.VListStyle = CType(0, Short)
        SuGridColumn14.Width = 30
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn1.Header = "Unid."
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn1.Mask = "&&&&&"
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.VListStyle = CType(0, Short)
        SuGridColumn1.Width = 5
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Nota"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Mask = "&&&&&"
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.VListStyle = CType(0, Short)
        SuGridColumn2.Width = 16
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn3.Header = "Serie"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Mask = "&&&&&"
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = CType(0, Short)
        SuGridColumn3.Width = 10
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.Header = "Quantidade"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn4.Mask = "&&&&&"
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = CType(0, Short)
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn5.Header = "Custo do Item"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn5.Mask = "&&&&&"
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.VListStyle = CType(0, Short)
        SuGridColumn5.Width = 10
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn13)
        SuGridLayout1.Columns.Add(SuGridColumn14)
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        Me.trgMaterial.Layouts.Add(SuGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.EndOfData
        Me.trgMaterial.Location = New System.Drawing.Point(4, 116)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(617, 304)
        Me.trgMaterial.TabIndex = 15
        Me.trgMaterial.TabStop = False
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.[Long]
        Me.mskcdMotivo.DescriptionLength = 25
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(105, 0)
        Me.mskcdMotivo.Mask = "####"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMotivo.Size = New System.Drawing.Size(387, 20)
        Me.mskcdMotivo.TabIndex = 6
        '
        'txtnrSerie
        '
        Me.txtnrSerie.Caption = "Série:"
        Me.txtnrSerie.ConsiderNullAsZero = False
        Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrSerie.HelpButton = True
        Me.txtnrSerie.KeyPreview = True
        Me.txtnrSerie.Location = New System.Drawing.Point(294, 24)
        Me.txtnrSerie.MaxLength = 5
        Me.txtnrSerie.Name = "txtnrSerie"
        Me.txtnrSerie.Size = New System.Drawing.Size(115, 20)
        Me.txtnrSerie.TabIndex = 8
        '
        'txtnrDevolucao
        '
        Me.txtnrDevolucao.Caption = "Num. da Devolução da Nota:"
        Me.txtnrDevolucao.ConsiderNullAsZero = False
        Me.txtnrDevolucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrDevolucao.HelpButton = True
        Me.txtnrDevolucao.KeyPreview = True
        Me.txtnrDevolucao.Location = New System.Drawing.Point(1, 112)
        Me.txtnrDevolucao.MaxLength = 15
        Me.txtnrDevolucao.Name = "txtnrDevolucao"
        Me.txtnrDevolucao.Size = New System.Drawing.Size(327, 20)
        Me.txtnrDevolucao.TabIndex = 4
        '
        'txtrecebefoco
        '
        Me.txtrecebefoco.ConsiderNullAsZero = False
        Me.txtrecebefoco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtrecebefoco.KeyPreview = True
        Me.txtrecebefoco.Location = New System.Drawing.Point(452, 660)
        Me.txtrecebefoco.MaxLength = 32767
        Me.txtrecebefoco.Name = "txtrecebefoco"
        Me.txtrecebefoco.Size = New System.Drawing.Size(110, 20)
        Me.txtrecebefoco.TabIndex = 16
        Me.txtrecebefoco.Text = "Text1"
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(419, 111)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 5
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(45, 66)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtMovimento.Size = New System.Drawing.Size(188, 20)
        Me.mskdtMovimento.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton2.AccessKey = "G"
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Grava"
        SuButtonBarButton1.AccessKey = "E"
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton1.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "I"
        SuButtonBarButton3.[Default] = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.[Default] = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.[Top]
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(625, 39)
        Me.sbbButtonBar.TabIndex = 17
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.[Long]
        Me.mskcdAlmoxarifado.DescriptionLength = 20
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(77, 44)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(369, 20)
        Me.mskcdAlmoxarifado.TabIndex = 0
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.[Long]
        Me.mskcdFornecedor.DescriptionLength = 36
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(81, 89)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdFornecedor.Size = New System.Drawing.Size(544, 20)
        Me.mskcdFornecedor.TabIndex = 3
        '
        'frmDevolucaoNota
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(625, 568)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.txtnrDevolucao)
        Me.Controls.Add(Me.txtrecebefoco)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskcdFornecedor)
        Me.HelpContextID = 202030000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(232, 236)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmDevolucaoNota"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Devolução da Nota de Compra"
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.txtnrDevolucaoEntrega, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsgUnidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlCustoItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrDevolucao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtrecebefoco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents txtnrDevolucaoEntrega As SUControls.SUMask
    Public WithEvents msknrNota As SUControls.SUMask
    Public WithEvents mskdtNota As SUControls.SUMask
    Public WithEvents txtsgUnidade As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtvlCustoItem As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn
    Public trgMaterial_L01C07 As SUControls.SUGridColumn
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents txtnrSerie As SUControls.SUMask
    Public WithEvents txtnrDevolucao As SUControls.SUMask
    Public WithEvents txtrecebefoco As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
End Class
