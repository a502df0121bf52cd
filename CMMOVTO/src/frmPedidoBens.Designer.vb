<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPedidoBens
    Inherits SUControls.SUForm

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

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é necessário para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPedidoBens))
        Me.SSPanel1 = New SUControls.SUPictureBox
        Me.mskcdOrgao = New SUControls.SUMask
        Me.cmdGrava = New SUControls.SUCommandButton
        Me.cmdCancelar = New SUControls.SUCommandButton
        Me.Frame1 = New SUControls.SUFrame
        Me.Label1 = New SUControls.SULabel
        Me.Label2 = New SUControls.SULabel
        Me.Label3 = New SUControls.SULabel
        Me.Label4 = New SUControls.SULabel
        Me.picResto = New SUControls.SUPictureBox
        Me.txtDsPrazo = New SUControls.SUMask
        Me.txtDsGarantia = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.txtnrRequisicao = New SUControls.SUMask
        Me.trgMaterial = New SUControls.SUGrid
        Me.txtqtdePedida = New SUControls.SUMask
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.mskcdUnidadeGestora = New SUControls.SUMask
        Me.lblDsUnidade = New SUControls.SULabel
        Me.Label10 = New SUControls.SULabel
        Me.mskdtEmissao = New SUControls.SUMask
        Me.txtnrPedido = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.txtDsPrazo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDsGarantia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel1.Controls.Add(Me.mskcdOrgao)
        Me.SSPanel1.Controls.Add(Me.cmdGrava)
        Me.SSPanel1.Controls.Add(Me.cmdCancelar)
        Me.SSPanel1.Controls.Add(Me.Frame1)
        Me.SSPanel1.Controls.Add(Me.Label1)
        Me.SSPanel1.Controls.Add(Me.Label2)
        Me.SSPanel1.Controls.Add(Me.Label3)
        Me.SSPanel1.Controls.Add(Me.Label4)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(359, 208)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(641, 541)
        Me.SSPanel1.TabIndex = 15
        Me.SSPanel1.Visible = False
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Caption = "Órgão Requisitante:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdOrgao.DescriptionLength = 30
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.HelpContextID = 202010005
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(20, 212)
        Me.mskcdOrgao.Mask = "#######"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdOrgao.Size = New System.Drawing.Size(521, 20)
        Me.mskcdOrgao.TabIndex = 18
        '
        'cmdGrava
        '
        Me.cmdGrava.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Enabled = False
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(440, 296)
        Me.cmdGrava.Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(85, 25)
        Me.cmdGrava.TabIndex = 16
        Me.cmdGrava.Text = "&Gravar"
        Me.cmdGrava.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.Location = New System.Drawing.Point(532, 296)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(85, 25)
        Me.cmdCancelar.TabIndex = 17
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 176)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(613, 157)
        Me.Frame1.TabIndex = 19
        Me.Frame1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 21)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Atenção!"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(20, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(585, 33)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Foi identificada uma inconsistência nos registros deste pedido de compra, onde a " & _
            "informação do Órgão Requisitante não existe. Este campo é obrigatório e, portant" & _
            "o, precisa ser informado."
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(20, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(561, 25)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Informe o código do Órgão Requisitante no campo Órgão Requisitante e efetue a gra" & _
            "vação pressionando o botão Grava."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(565, 53)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Caso não deseje informar o Órgão Requisitante neste momento, pressione o botão Ca" & _
            "ncelar, porém, sem a atualização desta informação, não será possível a correta " & _
            "impressão dos dados deste pedido."
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picResto.Controls.Add(Me.txtDsPrazo)
        Me.picResto.Controls.Add(Me.SSPanel1)
        Me.picResto.Controls.Add(Me.txtDsGarantia)
        Me.picResto.Controls.Add(Me.mskcdMaterial)
        Me.picResto.Controls.Add(Me.txtnrRequisicao)
        Me.picResto.Controls.Add(Me.trgMaterial)
        Me.picResto.Controls.Add(Me.txtqtdePedida)
        Me.picResto.Controls.Add(Me.mskcdLocalReduzido)
        Me.picResto.Controls.Add(Me.mskcdUnidadeGestora)
        Me.picResto.Controls.Add(Me.lblDsUnidade)
        Me.picResto.Controls.Add(Me.Label10)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(2, 91)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(651, 487)
        Me.picResto.TabIndex = 3
        '
        'txtDsPrazo
        '
        Me.txtDsPrazo.Caption = "Prazo para Entrega:"
        Me.txtDsPrazo.ConsiderNullAsZero = False
        Me.txtDsPrazo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDsPrazo.HelpContextID = 9
        Me.txtDsPrazo.KeyPreview = True
        Me.txtDsPrazo.Location = New System.Drawing.Point(22, 28)
        Me.txtDsPrazo.MaxLength = 255
        Me.txtDsPrazo.Name = "txtDsPrazo"
        Me.txtDsPrazo.Size = New System.Drawing.Size(619, 20)
        Me.txtDsPrazo.TabIndex = 5
        '
        'txtDsGarantia
        '
        Me.txtDsGarantia.Caption = "Garantia Mínima:"
        Me.txtDsGarantia.ConsiderNullAsZero = False
        Me.txtDsGarantia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDsGarantia.HelpContextID = 6
        Me.txtDsGarantia.KeyPreview = True
        Me.txtDsGarantia.Location = New System.Drawing.Point(34, 52)
        Me.txtDsGarantia.MaxLength = 255
        Me.txtDsGarantia.Name = "txtDsGarantia"
        Me.txtDsGarantia.Size = New System.Drawing.Size(607, 20)
        Me.txtDsGarantia.TabIndex = 6
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Código do Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdMaterial.DescriptionLength = 30
        Me.mskcdMaterial.Enabled = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 4
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(26, 102)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMaterial.Size = New System.Drawing.Size(517, 20)
        Me.mskcdMaterial.TabIndex = 8
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 3
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(6, 4)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(238, 20)
        Me.txtnrRequisicao.TabIndex = 3
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn11.ColumnType = SUControls.SUGridColumnType.Text
        SUGridColumn11.Header = "Requisição"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 17
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn12.Editable = True
        SUGridColumn12.Header = "Órgão"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn12.Mask = "&&&&&"
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn12.ToolTipType = SUControls.SUGridToolTipType.FETCH_TOOLTIP
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 7
        SUGridColumn12.ZeroIsValid = False
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn13.Header = "Código"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn13.Length = 10
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn13.VListStyle = 0
        SUGridColumn13.Width = 8
        SUGridColumn13.ZeroIsValid = False
        SUGridColumn14.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn14.Header = "Descrição do Produto"
        SUGridColumn14.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn14.Length = 17
        SUGridColumn14.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn14.VListStyle = 0
        SUGridColumn14.Width = 45
        SUGridColumn14.ZeroIsValid = False
        SUGridColumn15.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn15.Header = "Qtde. Pedida"
        SUGridColumn15.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn15.Length = 0
        SUGridColumn15.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn15.VListStyle = 0
        SUGridColumn15.Width = 17
        SUGridColumn15.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn11)
        SUGridLayout1.Columns.Add(SUGridColumn12)
        SUGridLayout1.Columns.Add(SUGridColumn13)
        SUGridLayout1.Columns.Add(SUGridColumn14)
        SUGridLayout1.Columns.Add(SUGridColumn15)
        Me.trgMaterial.Layouts.Add(SUGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType._BEFORE
        Me.trgMaterial.Location = New System.Drawing.Point(8, 178)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(637, 304)
        Me.trgMaterial.TabIndex = 12
        Me.trgMaterial.TabStop = False
        '
        'txtqtdePedida
        '
        Me.txtqtdePedida.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdePedida.Caption = "Quantidade Pedida:"
        Me.txtqtdePedida.ConsiderNullAsZero = False
        Me.txtqtdePedida.DataType = SUControls.SUMaskDataType.Number
        Me.txtqtdePedida.Enabled = False
        Me.txtqtdePedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdePedida.HelpContextID = 5
        Me.txtqtdePedida.KeyPreview = True
        Me.txtqtdePedida.Location = New System.Drawing.Point(22, 151)
        Me.txtqtdePedida.Mask = "0"
        Me.txtqtdePedida.Name = "txtqtdePedida"
        Me.txtqtdePedida.Size = New System.Drawing.Size(214, 20)
        Me.txtqtdePedida.TabIndex = 11
        Me.txtqtdePedida.Tag = ""
        Me.txtqtdePedida.ThousandDelimiter = True
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdLocalReduzido.DescriptionLength = 35
        Me.mskcdLocalReduzido.Enabled = False
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 202010005
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(22, 78)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(575, 20)
        Me.mskcdLocalReduzido.TabIndex = 7
        '
        'mskcdUnidadeGestora
        '
        Me.mskcdUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskcdUnidadeGestora.ConsiderNullAsZero = False
        Me.mskcdUnidadeGestora.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdUnidadeGestora.DescriptionLength = 23
        Me.mskcdUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUnidadeGestora.HelpButton = True
        Me.mskcdUnidadeGestora.HelpContextID = 206000001
        Me.mskcdUnidadeGestora.KeyPreview = True
        Me.mskcdUnidadeGestora.Location = New System.Drawing.Point(246, 4)
        Me.mskcdUnidadeGestora.Mask = "0000"
        Me.mskcdUnidadeGestora.Name = "mskcdUnidadeGestora"
        Me.mskcdUnidadeGestora.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdUnidadeGestora.Size = New System.Drawing.Size(404, 20)
        Me.mskcdUnidadeGestora.TabIndex = 4
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsUnidade.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(126, 126)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(371, 19)
        Me.lblDsUnidade.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(11, 129)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(113, 15)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Unidade de Medida:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 2
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(35, 44)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 1
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Caption = "Número do Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.HelpContextID = 1
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(28, 68)
        Me.txtnrPedido.MaxLength = 15
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(238, 20)
        Me.txtnrPedido.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "I"
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Imprime"
        SUButtonBarButton4.AccessKey = "L"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = True
        SUButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(659, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmPedidoBens
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(659, 577)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.txtnrPedido)
        Me.HelpContextID = 206020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(82, 115)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmPedidoBens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pedido de Compra - Bens Patrimoniais"
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.txtDsPrazo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDsGarantia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
  Public WithEvents SSPanel1 As SUControls.SUPictureBox
  Public WithEvents mskcdOrgao As SUControls.SUMask
  Public WithEvents cmdGrava As SUControls.SUCommandButton
  Public WithEvents cmdCancelar As SUControls.SUCommandButton
  Public WithEvents Frame1 As SUControls.SUFrame
  Public WithEvents Label1 As SUControls.SULabel
  Public WithEvents Label2 As SUControls.SULabel
  Public WithEvents Label3 As SUControls.SULabel
  Public WithEvents Label4 As SUControls.SULabel
  Public WithEvents picResto As SUControls.SUPictureBox
  Public WithEvents txtDsPrazo As SUControls.SUMask
  Public WithEvents txtDsGarantia As SUControls.SUMask
  Public WithEvents mskcdMaterial As SUControls.SUMask
  Public WithEvents txtnrRequisicao As SUControls.SUMask
  Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
  Public WithEvents txtqtdePedida As SUControls.SUMask
  Public WithEvents mskcdLocalReduzido As SUControls.SUMask
  Public WithEvents mskcdUnidadeGestora As SUControls.SUMask
  Public WithEvents lblDsUnidade As SUControls.SULabel
  Public WithEvents Label10 As SUControls.SULabel
  Public WithEvents mskdtEmissao As SUControls.SUMask
  Public WithEvents txtnrPedido As SUControls.SUMask
  Public WithEvents sbbButtonBar As SUControls.SUButtonBar
  Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
  Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
  Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
  Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
End Class
