<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDevolucaoRequisicao
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrDevolucaoRequisicao)

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim sugridlayoutinfo2 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuButtonBarButton7 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton8 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDevolucaoRequisicao))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton9 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.trgMaterial = New SUControls.SUGrid
        Me.picResto = New SUControls.SUPictureBox
        Me.mskdtRequisicao = New SUControls.SUMask
        Me.txtNumero = New SUControls.SUMask
        Me.mskcdMotivo = New SUControls.SUMask
        Me.txtqtdeDevolvida = New SUControls.SUMask
        Me.txtvlCustoMedio = New SUControls.SUMask
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.mskcdProjeto = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.lblDsUnidade = New SUControls.SULabel
        Me.Label8 = New SUControls.SULabel
        Me.mskdtEmissao = New SUControls.SUMask
        Me.txtnrDevolucao = New SUControls.SUMask
        Me.mskdtMovimento = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskdtRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNumero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeDevolvida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrDevolucao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn5.Header = "Código"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn5.Length = 10
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 7
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn6.Header = "Descrição do Material"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn6.Length = 17
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 38
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn7.ColumnType = SUControls.SUGridColumnType.FreeText
        SuGridColumn7.Header = "Número da Requisição"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn7.Length = 0
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 21
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn8.Header = "Unidade"
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn8.Length = 0
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 13
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn9.Header = "Quant. Devolvida"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn9.Length = 0
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 16
        SuGridColumn9.ZeroIsValid = False
        sugridlayoutinfo2.Columns.Add(SuGridColumn5)
        sugridlayoutinfo2.Columns.Add(SuGridColumn6)
        sugridlayoutinfo2.Columns.Add(SuGridColumn7)
        sugridlayoutinfo2.Columns.Add(SuGridColumn8)
        sugridlayoutinfo2.Columns.Add(SuGridColumn9)
        Me.trgMaterial.Layouts.Add(sugridlayoutinfo2)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.Vertical
        Me.trgMaterial.Location = New System.Drawing.Point(2, 268)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(609, 304)
        Me.trgMaterial.TabIndex = 8
        Me.trgMaterial.TabStop = False
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.picResto.Controls.Add(Me.mskdtRequisicao)
        Me.picResto.Controls.Add(Me.txtNumero)
        Me.picResto.Controls.Add(Me.mskcdMotivo)
        Me.picResto.Controls.Add(Me.txtqtdeDevolvida)
        Me.picResto.Controls.Add(Me.txtvlCustoMedio)
        Me.picResto.Controls.Add(Me.mskcdLocalReduzido)
        Me.picResto.Controls.Add(Me.mskcdProjeto)
        Me.picResto.Controls.Add(Me.mskcdMaterial)
        Me.picResto.Controls.Add(Me.lblDsUnidade)
        Me.picResto.Controls.Add(Me.Label8)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(0, 108)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(579, 157)
        Me.picResto.TabIndex = 7
        '
        'mskdtRequisicao
        '
        Me.mskdtRequisicao.Caption = "Emissão:"
        Me.mskdtRequisicao.ConsiderNullAsZero = False
        Me.mskdtRequisicao.DataType = SUControls.SUMaskDataType.ddmmyyyy
        Me.mskdtRequisicao.Enabled = False
        Me.mskdtRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtRequisicao.HelpContextID = 202030007
        Me.mskdtRequisicao.KeyPreview = True
        Me.mskdtRequisicao.Location = New System.Drawing.Point(443, 23)
        Me.mskdtRequisicao.Mask = "DD/MM/YYYY"
        Me.mskdtRequisicao.Name = "mskdtRequisicao"
        Me.mskdtRequisicao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtRequisicao.Size = New System.Drawing.Size(131, 20)
        Me.mskdtRequisicao.TabIndex = 4
        '
        'txtNumero
        '
        Me.txtNumero.Caption = "Número da Requisição:"
        Me.txtNumero.ConsiderNullAsZero = False
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.HelpButton = True
        Me.txtNumero.HelpContextID = 202030006
        Me.txtNumero.KeyPreview = True
        Me.txtNumero.Location = New System.Drawing.Point(8, 22)
        Me.txtNumero.MaxLength = 15
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(300, 20)
        Me.txtNumero.TabIndex = 3
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Alignment = SUControls.SUMaskAlignment.Center
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.MaskNumerico
        Me.mskcdMotivo.DescriptionLength = 35
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.HelpContextID = 202030005
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(84, 0)
        Me.mskcdMotivo.Mask = "####"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMotivo.Size = New System.Drawing.Size(493, 20)
        Me.mskcdMotivo.TabIndex = 1
        '
        'txtqtdeDevolvida
        '
        Me.txtqtdeDevolvida.Alignment = SUControls.SUMaskAlignment.Center
        Me.txtqtdeDevolvida.Caption = "Quantidade Devolvida:"
        Me.txtqtdeDevolvida.ConsiderNullAsZero = False
        Me.txtqtdeDevolvida.DataType = SUControls.SUMaskDataType.MaskNumerico
        Me.txtqtdeDevolvida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeDevolvida.HelpContextID = 202030011
        Me.txtqtdeDevolvida.KeyPreview = True
        Me.txtqtdeDevolvida.Location = New System.Drawing.Point(8, 136)
        Me.txtqtdeDevolvida.Mask = "0"
        Me.txtqtdeDevolvida.Name = "txtqtdeDevolvida"
        Me.txtqtdeDevolvida.Size = New System.Drawing.Size(230, 20)
        Me.txtqtdeDevolvida.TabIndex = 13
        Me.txtqtdeDevolvida.Tag = ""
        Me.txtqtdeDevolvida.ThousandDelimiter = True
        '
        'txtvlCustoMedio
        '
        Me.txtvlCustoMedio.Alignment = SUControls.SUMaskAlignment.Center
        Me.txtvlCustoMedio.Caption = "Custo Médio:"
        Me.txtvlCustoMedio.ConsiderNullAsZero = False
        Me.txtvlCustoMedio.DataType = SUControls.SUMaskDataType.MaskNumerico
        Me.txtvlCustoMedio.Enabled = False
        Me.txtvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlCustoMedio.HelpContextID = 202030012
        Me.txtvlCustoMedio.KeyPreview = True
        Me.txtvlCustoMedio.Location = New System.Drawing.Point(328, 136)
        Me.txtvlCustoMedio.Mask = "########0,0000"
        Me.txtvlCustoMedio.Name = "txtvlCustoMedio"
        Me.txtvlCustoMedio.Size = New System.Drawing.Size(181, 20)
        Me.txtvlCustoMedio.TabIndex = 14
        Me.txtvlCustoMedio.Tag = ""
        Me.txtvlCustoMedio.ThousandDelimiter = True
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.Center
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.MaskNumerico
        Me.mskcdLocalReduzido.DescriptionLength = 30
        Me.mskcdLocalReduzido.Enabled = False
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(24, 48)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(501, 20)
        Me.mskcdLocalReduzido.TabIndex = 5
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.Center
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.MaskNumerico
        Me.mskcdProjeto.DescriptionLength = 35
        Me.mskcdProjeto.Enabled = False
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpContextID = 202030009
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(84, 70)
        Me.mskcdProjeto.Mask = "###0"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdProjeto.Size = New System.Drawing.Size(472, 20)
        Me.mskcdProjeto.TabIndex = 7
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Center
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DescriptionLength = 30
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(80, 94)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMaterial.Size = New System.Drawing.Size(474, 20)
        Me.mskcdMaterial.TabIndex = 9
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(128, 116)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(381, 17)
        Me.lblDsUnidade.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 15)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Unidade de Medida:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.ddmmyyyy
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 202030004
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(403, 86)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 6
        '
        'txtnrDevolucao
        '
        Me.txtnrDevolucao.Caption = "Número do Documento:"
        Me.txtnrDevolucao.ConsiderNullAsZero = False
        Me.txtnrDevolucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrDevolucao.HelpButton = True
        Me.txtnrDevolucao.HelpContextID = 202030003
        Me.txtnrDevolucao.KeyPreview = True
        Me.txtnrDevolucao.Location = New System.Drawing.Point(4, 85)
        Me.txtnrDevolucao.MaxLength = 15
        Me.txtnrDevolucao.Name = "txtnrDevolucao"
        Me.txtnrDevolucao.Size = New System.Drawing.Size(304, 20)
        Me.txtnrDevolucao.TabIndex = 4
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.ddmmyyyy
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 202030002
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(24, 62)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtMovimento.Size = New System.Drawing.Size(187, 20)
        Me.mskdtMovimento.TabIndex = 3
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton7.AccessKey = "G"
        SuButtonBarButton7.Default = True
        SuButtonBarButton7.Enabled = False
        SuButtonBarButton7.Text = "Grava"
        SuButtonBarButton8.AccessKey = "E"
        SuButtonBarButton8.CausesValidation = False
        SuButtonBarButton8.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton8.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "I"
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton9.AccessKey = "L"
        SuButtonBarButton9.CausesValidation = False
        SuButtonBarButton9.Default = True
        SuButtonBarButton9.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton9)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(614, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Center
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.MaskNumerico
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 202030001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(56, 39)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(465, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'frmDevolucaoRequisicao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(614, 582)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgMaterial)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.txtnrDevolucao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.HelpContextID = 102099000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(604, 154)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmDevolucaoRequisicao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Devolução da Entrega de Materiais"
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskdtRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNumero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeDevolvida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrDevolucao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public Label7 As VBLibrary.VB6ControlArray(Of SUControls.SULabel)
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskdtRequisicao As SUControls.SUMask
    Public WithEvents txtNumero As SUControls.SUMask
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents txtqtdeDevolvida As SUControls.SUMask
    Public WithEvents txtvlCustoMedio As SUControls.SUMask
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents Label8 As SUControls.SULabel
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents txtnrDevolucao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
End Class
