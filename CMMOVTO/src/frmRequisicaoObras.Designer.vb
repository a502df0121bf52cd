<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRequisicaoObras
    Inherits SUControls.SUForm

    ' Descartar substituições de formulário para limpar a lista de componentes.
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

    ' Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    ' Pode ser modificado usando o Windows Form Designer.  
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Grid_Layout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim Grid_Column1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim Grid_Column2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim Grid_Column3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim Grid_Column4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim ButtonBar_Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim ButtonBar_Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim ButtonBar_Button3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim ButtonBar_Button4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequisicaoObras))
        Me.PicPrincipal = New SUControls.SUTab
        Me.PicPrincipal_TabPage0 = New System.Windows.Forms.TabPage
        Me.PicItem = New SUControls.SUPictureBox
        Me.mskcdProduto = New SUControls.SUMask
        Me.txtqtdePedida = New SUControls.SUMask
        Me.trgProduto = New SUControls.SUGrid
        Me.Label3 = New SUControls.SULabel
        Me.lblDsUnidade = New SUControls.SULabel
        Me.lbldaProduto = New SUControls.SULabel
        Me.PicPrincipal_TabPage1 = New System.Windows.Forms.TabPage
        Me.picObs = New SUControls.SUPictureBox
        Me.txtObservacao = New SUControls.SUMask
        Me.picResto = New SUControls.SUPictureBox
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.mskcdProjeto = New SUControls.SUMask
        Me.lbldsLocal = New SUControls.SULabel
        Me.lbldsProjeto = New SUControls.SULabel
        Me.txtnrRequisicao = New SUControls.SUMask
        Me.mskdtEmissao = New SUControls.SUMask
        Me.mskdtMovimento = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        CType(Me.PicPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicPrincipal.SuspendLayout()
        Me.PicPrincipal_TabPage0.SuspendLayout()
        CType(Me.PicItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicItem.SuspendLayout()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicPrincipal_TabPage1.SuspendLayout()
        CType(Me.picObs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picObs.SuspendLayout()
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicPrincipal
        '
        Me.PicPrincipal.Controls.Add(Me.PicPrincipal_TabPage0)
        Me.PicPrincipal.Controls.Add(Me.PicPrincipal_TabPage1)
        Me.PicPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.PicPrincipal.Location = New System.Drawing.Point(4, 148)
        Me.PicPrincipal.Multiline = True
        Me.PicPrincipal.Name = "PicPrincipal"
        Me.PicPrincipal.SelectedIndex = 0
        Me.PicPrincipal.ShowToolTips = True
        Me.PicPrincipal.Size = New System.Drawing.Size(561, 429)
        Me.PicPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.PicPrincipal.Tab = CType(0, Short)
        Me.PicPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.PicPrincipal.TabIndex = 5
        Me.PicPrincipal.TabMaxWidth = 0.0!
        Me.PicPrincipal.TabStop = False
        '
        'PicPrincipal_TabPage0
        '
        Me.PicPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.PicPrincipal_TabPage0.Controls.Add(Me.PicItem)
        Me.PicPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.PicPrincipal_TabPage0.Name = "PicPrincipal_TabPage0"
        Me.PicPrincipal_TabPage0.Size = New System.Drawing.Size(553, 401)
        Me.PicPrincipal_TabPage0.TabIndex = 0
        Me.PicPrincipal_TabPage0.Text = "Item"
        '
        'PicItem
        '
        Me.PicItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.PicItem.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.PicItem.Controls.Add(Me.mskcdProduto)
        Me.PicItem.Controls.Add(Me.txtqtdePedida)
        Me.PicItem.Controls.Add(Me.trgProduto)
        Me.PicItem.Controls.Add(Me.Label3)
        Me.PicItem.Controls.Add(Me.lblDsUnidade)
        Me.PicItem.Controls.Add(Me.lbldaProduto)
        Me.PicItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicItem.ForeColor = System.Drawing.SystemColors.Control
        Me.PicItem.Location = New System.Drawing.Point(4, 4)
        Me.PicItem.Name = "PicItem"
        Me.PicItem.Size = New System.Drawing.Size(537, 389)
        Me.PicItem.TabIndex = 0
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdProduto.Caption = "Código do Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Text
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 6
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(24, 8)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.Labels
        Me.mskcdProduto.Size = New System.Drawing.Size(170, 20)
        Me.mskcdProduto.TabIndex = 0
        '
        'txtqtdePedida
        '
        Me.txtqtdePedida.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdePedida.Caption = "Quantidade Pedida:"
        Me.txtqtdePedida.ConsiderNullAsZero = False
        Me.txtqtdePedida.DataType = SUControls.SUMaskDataType.Text
        Me.txtqtdePedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdePedida.HelpContextID = 7
        Me.txtqtdePedida.KeyPreview = True
        Me.txtqtdePedida.Location = New System.Drawing.Point(20, 53)
        Me.txtqtdePedida.Mask = "0"
        Me.txtqtdePedida.Name = "txtqtdePedida"
        Me.txtqtdePedida.Size = New System.Drawing.Size(214, 20)
        Me.txtqtdePedida.TabIndex = 4
        Me.txtqtdePedida.Tag = ""
        Me.txtqtdePedida.ThousandDelimiter = True
        '
        'trgProduto
        '
        Me.trgProduto.AutoRedraw = True
        Me.trgProduto.Editable = True
        Me.trgProduto.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProduto.KeyPreview = True
        Grid_Column1.Alignment = SUControls.SUGridAlignment.Right
        Grid_Column1.Header = "Código"
        Grid_Column1.HeaderAlign = SUControls.SUGridAlignment.Left
        Grid_Column1.Length = 10
        Grid_Column1.Scrollbar = SUControls.SUGridScrollBar.None
        Grid_Column1.VListStyle = SUControls.SUGridVListStyle.Standard
        Grid_Column1.Width = 9
        Grid_Column1.ZeroIsValid = False
        Grid_Column2.Alignment = SUControls.SUGridAlignment.Left
        Grid_Column2.Header = "Descrição do Produto"
        Grid_Column2.HeaderAlign = SUControls.SUGridAlignment.Left
        Grid_Column2.Length = 17
        Grid_Column2.Scrollbar = SUControls.SUGridScrollBar.None
        Grid_Column2.VListStyle = SUControls.SUGridVListStyle.Standard
        Grid_Column2.Width = 47
        Grid_Column2.ZeroIsValid = False
        Grid_Column3.Alignment = SUControls.SUGridAlignment.Left
        Grid_Column3.Editable = True
        Grid_Column3.Header = "Unidade"
        Grid_Column3.HeaderAlign = SUControls.SUGridAlignment.Left
        Grid_Column3.Length = 0
        Grid_Column3.Scrollbar = SUControls.SUGridScrollBar.None
        Grid_Column3.VListStyle = SUControls.SUGridVListStyle.Standard
        Grid_Column3.Width = 10
        Grid_Column3.ZeroIsValid = False
        Grid_Column4.Alignment = SUControls.SUGridAlignment.Right
        Grid_Column4.DataType = SUControls.SUGridColumnDataType.Numeric
        Grid_Column4.Header = "Quant. Pedida"
        Grid_Column4.HeaderAlign = SUControls.SUGridAlignment.Left
        Grid_Column4.Length = 0
        Grid_Column4.Scrollbar = SUControls.SUGridScrollBar.None
        Grid_Column4.ThousandDelimiter = True
        Grid_Column4.VListStyle = SUControls.SUGridVListStyle.Standard
        Grid_Column4.Width = 17
        Grid_Column4.ZeroIsValid = False
        Grid_Layout1.Columns.Add(Grid_Column1)
        Grid_Layout1.Columns.Add(Grid_Column2)
        Grid_Layout1.Columns.Add(Grid_Column3)
        Grid_Layout1.Columns.Add(Grid_Column4)
        Me.trgProduto.Layouts.Add(Grid_Layout1)
        Me.trgProduto.LineInsertType = SUControls.SUGridLineInsertType.LastLine
        Me.trgProduto.Location = New System.Drawing.Point(4, 75)
        Me.trgProduto.Name = "trgProduto"
        Me.trgProduto.RemoveEmptyRowOnExit = True
        Me.trgProduto.Size = New System.Drawing.Size(529, 304)
        Me.trgProduto.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Unidade de Medida:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(126, 31)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(381, 17)
        Me.lblDsUnidade.TabIndex = 3
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.Blue
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(196, 11)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(311, 13)
        Me.lbldaProduto.TabIndex = 1
        '
        'PicPrincipal_TabPage1
        '
        Me.PicPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.PicPrincipal_TabPage1.Controls.Add(Me.picObs)
        Me.PicPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.PicPrincipal_TabPage1.Name = "PicPrincipal_TabPage1"
        Me.PicPrincipal_TabPage1.Size = New System.Drawing.Size(553, 401)
        Me.PicPrincipal_TabPage1.TabIndex = 1
        Me.PicPrincipal_TabPage1.Text = "Observação"
        '
        'picObs
        '
        Me.picObs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.picObs.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picObs.Controls.Add(Me.txtObservacao)
        Me.picObs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picObs.ForeColor = System.Drawing.SystemColors.Control
        Me.picObs.Location = New System.Drawing.Point(4, 4)
        Me.picObs.Name = "picObs"
        Me.picObs.Size = New System.Drawing.Size(537, 197)
        Me.picObs.TabIndex = 8
        Me.picObs.TabStop = False
        Me.picObs.Visible = False
        '
        'txtObservacao
        '
        Me.txtObservacao.Caption = "Observação:"
        Me.txtObservacao.ConsiderNullAsZero = False
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.HelpContextID = 8
        Me.txtObservacao.KeyPreview = True
        Me.txtObservacao.Location = New System.Drawing.Point(8, 32)
        Me.txtObservacao.MaxLength = 400
        Me.txtObservacao.MultiLine = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(525, 100)
        Me.txtObservacao.TabIndex = 9
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picResto.Controls.Add(Me.mskcdLocalReduzido)
        Me.picResto.Controls.Add(Me.mskcdProjeto)
        Me.picResto.Controls.Add(Me.lbldsLocal)
        Me.picResto.Controls.Add(Me.lbldsProjeto)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(7, 91)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(530, 49)
        Me.picResto.TabIndex = 4
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Text
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 4
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(16, 0)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.Labels
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(188, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.Text
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpButton = True
        Me.mskcdProjeto.HelpContextID = 5
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(76, 26)
        Me.mskcdProjeto.Mask = "####"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.Labels
        Me.mskcdProjeto.Size = New System.Drawing.Size(102, 20)
        Me.mskcdProjeto.TabIndex = 2
        '
        'lbldsLocal
        '
        Me.lbldsLocal.BackColor = System.Drawing.Color.Blue
        Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocal.Location = New System.Drawing.Point(206, 6)
        Me.lbldsLocal.Name = "lbldsLocal"
        Me.lbldsLocal.Size = New System.Drawing.Size(294, 13)
        Me.lbldsLocal.TabIndex = 1
        '
        'lbldsProjeto
        '
        Me.lbldsProjeto.BackColor = System.Drawing.Color.Blue
        Me.lbldsProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsProjeto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsProjeto.Location = New System.Drawing.Point(180, 30)
        Me.lbldsProjeto.Name = "lbldsProjeto"
        Me.lbldsProjeto.Size = New System.Drawing.Size(323, 13)
        Me.lbldsProjeto.TabIndex = 3
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 2
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(6, 67)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 2
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.DateTime
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 3
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(324, 67)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.Labels
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 3
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.DateTime
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 1
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(23, 43)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Labels
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        ButtonBar_Button1.AccessKey = "G"
        ButtonBar_Button1.Default = True
        ButtonBar_Button1.Enabled = False
        ButtonBar_Button1.Text = "Grava"
        ButtonBar_Button2.AccessKey = "E"
        ButtonBar_Button2.Default = True
        ButtonBar_Button2.Enabled = False
        ButtonBar_Button2.Text = "Exclui"
        ButtonBar_Button3.AccessKey = "I"
        ButtonBar_Button3.Default = True
        ButtonBar_Button3.Text = "Imprime"
        ButtonBar_Button4.AccessKey = "L"
        ButtonBar_Button4.CausesValidation = False
        ButtonBar_Button4.Default = True
        ButtonBar_Button4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(ButtonBar_Button1)
        Me.sbbButtonBar.Buttons.Add(ButtonBar_Button2)
        Me.sbbButtonBar.Buttons.Add(ButtonBar_Button3)
        Me.sbbButtonBar.Buttons.Add(ButtonBar_Button4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(569, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmRequisicaoObras
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(569, 583)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.PicPrincipal)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.txtnrRequisicao)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.HelpContextID = 202010300
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(258, 81)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRequisicaoObras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Requisição de Obras e Serviços"
        CType(Me.PicPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicPrincipal.ResumeLayout(False)
        Me.PicPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.PicItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicItem.ResumeLayout(False)
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.picObs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picObs.ResumeLayout(False)
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PicPrincipal As SUControls.SUTab
    Public WithEvents PicPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents PicItem As SUControls.SUPictureBox
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents txtqtdePedida As SUControls.SUMask
    Public WithEvents trgProduto As SUControls.SUGrid
    Public trgProduto_L01 As SUControls.SUGridLayout
    Public trgProduto_L01C01 As SUControls.SUGridColumn
    Public trgProduto_L01C02 As SUControls.SUGridColumn
    Public trgProduto_L01C03 As SUControls.SUGridColumn
    Public trgProduto_L01C04 As SUControls.SUGridColumn
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents lbldaProduto As SUControls.SULabel
    Public WithEvents PicPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picObs As SUControls.SUPictureBox
    Public WithEvents txtObservacao As SUControls.SUMask
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents lbldsLocal As SUControls.SULabel
    Public WithEvents lbldsProjeto As SUControls.SULabel
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
End Class
