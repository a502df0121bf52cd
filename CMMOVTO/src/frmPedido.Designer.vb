<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPedido
    Inherits SUControls.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim trgMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B03 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B04 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPedido))
        Me.SSPanel1 = New SUControls.SUPictureBox()
        Me.cmdGrava = New SUControls.SUCommandButton()
        Me.cmdCancelar = New SUControls.SUCommandButton()
        Me.mskcdOrgao = New SUControls.SUMask()
        Me.Frame1 = New SUControls.SUFrame()
        Me.Label4 = New SUControls.SULabel()
        Me.Label3 = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.picResto = New SUControls.SUPictureBox()
        Me.txtDsGarantia = New SUControls.SUMask()
        Me.txtDsPrazo = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.txtqtdePedida = New SUControls.SUMask()
        Me.mskcdLocalReduzido = New SUControls.SUMask()
        Me.Label9 = New SUControls.SULabel()
        Me.Label10 = New SUControls.SULabel()
        Me.lblDsUnidade = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.txtnrPedido = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.txtDsGarantia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDsPrazo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.SSPanel1.Controls.Add(Me.cmdGrava)
        Me.SSPanel1.Controls.Add(Me.cmdCancelar)
        Me.SSPanel1.Controls.Add(Me.mskcdOrgao)
        Me.SSPanel1.Controls.Add(Me.Frame1)
        Me.SSPanel1.Controls.Add(Me.Label4)
        Me.SSPanel1.Controls.Add(Me.Label3)
        Me.SSPanel1.Controls.Add(Me.Label2)
        Me.SSPanel1.Controls.Add(Me.Label1)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(692, 36)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(649, 545)
        Me.SSPanel1.TabIndex = 17
        Me.SSPanel1.Visible = False
        '
        'cmdGrava
        '
        Me.cmdGrava.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Enabled = False
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(460, 276)
        Me.cmdGrava.Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(85, 25)
        Me.cmdGrava.TabIndex = 19
        Me.cmdGrava.Text = "&Gravar"
        Me.cmdGrava.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelar.Location = New System.Drawing.Point(552, 276)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(85, 25)
        Me.cmdCancelar.TabIndex = 20
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Caption = "Órgão Requisitante:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskcdOrgao.DescriptionLength = 30
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.HelpContextID = 202010005
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(20, 212)
        Me.mskcdOrgao.Mask = "#######"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = SUControls.SUMaskScrollbars.suBoth
        Me.mskcdOrgao.Size = New System.Drawing.Size(521, 20)
        Me.mskcdOrgao.TabIndex = 18
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 176)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(629, 145)
        Me.Frame1.TabIndex = 25
        Me.Frame1.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(605, 53)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Caso não deseje informar o Órgão Requisitante neste momento, pressione o botão Ca" &
    "ncelar, porém, sem a atualização desta informação, não será possível a correta i" &
    "mpressão dos dados deste pedido."
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(20, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(573, 25)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Informe o código do Órgão Requisitante no campo Órgão Requisitante e efetue a gra" &
    "vação pressionando o botão Grava."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(20, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(601, 49)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Foi identificada uma inconsistência nos registros deste pedido de compra, onde a " &
    "informação do Órgão Requisitante não existe. Este campo é obrigatório e, portant" &
    "o, precisa ser informado."
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 21)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Atenção!"
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.picResto.Controls.Add(Me.txtDsGarantia)
        Me.picResto.Controls.Add(Me.txtDsPrazo)
        Me.picResto.Controls.Add(Me.mskcdMaterial)
        Me.picResto.Controls.Add(Me.txtnrRequisicao)
        Me.picResto.Controls.Add(Me.trgMaterial)
        Me.picResto.Controls.Add(Me.txtqtdePedida)
        Me.picResto.Controls.Add(Me.mskcdLocalReduzido)
        Me.picResto.Controls.Add(Me.Label9)
        Me.picResto.Controls.Add(Me.Label10)
        Me.picResto.Controls.Add(Me.lblDsUnidade)
        Me.picResto.Controls.Add(Me.lbldaMaterial)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(2, 118)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(643, 461)
        Me.picResto.TabIndex = 4
        '
        'txtDsGarantia
        '
        Me.txtDsGarantia.Caption = "Garantia Mínima:"
        Me.txtDsGarantia.ConsiderNullAsZero = False
        Me.txtDsGarantia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDsGarantia.KeyPreview = True
        Me.txtDsGarantia.Location = New System.Drawing.Point(34, 52)
        Me.txtDsGarantia.MaxLength = 255
        Me.txtDsGarantia.Name = "txtDsGarantia"
        Me.txtDsGarantia.Size = New System.Drawing.Size(607, 20)
        Me.txtDsGarantia.TabIndex = 2
        '
        'txtDsPrazo
        '
        Me.txtDsPrazo.Caption = "Prazo para Entrega:"
        Me.txtDsPrazo.ConsiderNullAsZero = False
        Me.txtDsPrazo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDsPrazo.KeyPreview = True
        Me.txtDsPrazo.Location = New System.Drawing.Point(22, 28)
        Me.txtDsPrazo.MaxLength = 255
        Me.txtDsPrazo.Name = "txtDsPrazo"
        Me.txtDsPrazo.Size = New System.Drawing.Size(619, 20)
        Me.txtDsPrazo.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.suRight
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskcdMaterial.Enabled = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(78, 100)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.suBoth
        Me.mskcdMaterial.Size = New System.Drawing.Size(175, 20)
        Me.mskcdMaterial.TabIndex = 4
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(6, 4)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 0
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        trgMaterial_L01C01.Alignment = SUControls.SUGridAlignment.suLeft
        trgMaterial_L01C01.ColumnType = SUControls.SUGridColumnType.suString
        trgMaterial_L01C01.Header = "Requisição"
        trgMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.suLeft
        trgMaterial_L01C01.Length = 0
        trgMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.suVertical
        trgMaterial_L01C01.VListStyle = 0
        trgMaterial_L01C01.ZeroIsValid = False
        trgMaterial_L01C02.Alignment = SUControls.SUGridAlignment.suCenter
        trgMaterial_L01C02.Editable = True
        trgMaterial_L01C02.Header = "Órgão"
        trgMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.suCenter
        trgMaterial_L01C02.Mask = "&&&&&"
        trgMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.suVertical
        trgMaterial_L01C02.ToolTipType = SUControls.SUGridToolTipType.suAllAtCaptionClick
        trgMaterial_L01C02.VListStyle = 0
        trgMaterial_L01C02.Width = 7
        trgMaterial_L01C02.ZeroIsValid = False
        trgMaterial_L01C03.Alignment = SUControls.SUGridAlignment.suCenter
        trgMaterial_L01C03.Header = "Código"
        trgMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.suCenter
        trgMaterial_L01C03.Length = 10
        trgMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.suVertical
        trgMaterial_L01C03.VListStyle = 0
        trgMaterial_L01C03.Width = 8
        trgMaterial_L01C03.ZeroIsValid = False
        trgMaterial_L01C04.Alignment = SUControls.SUGridAlignment.suLeft
        trgMaterial_L01C04.Header = "Descrição do Material"
        trgMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.suLeft
        trgMaterial_L01C04.Length = 17
        trgMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.suVertical
        trgMaterial_L01C04.VListStyle = 0
        trgMaterial_L01C04.Width = 45
        trgMaterial_L01C04.ZeroIsValid = False
        trgMaterial_L01C05.Alignment = SUControls.SUGridAlignment.suLeft
        trgMaterial_L01C05.Header = "Unidade"
        trgMaterial_L01C05.HeaderAlign = SUControls.SUGridAlignment.suLeft
        trgMaterial_L01C05.Length = 0
        trgMaterial_L01C05.Scrollbar = SUControls.SUGridScrollBar.suVertical
        trgMaterial_L01C05.VListStyle = 0
        trgMaterial_L01C05.Width = 7
        trgMaterial_L01C05.ZeroIsValid = False
        trgMaterial_L01C06.Alignment = SUControls.SUGridAlignment.suCenter
        trgMaterial_L01C06.Header = "Qtde. Pedida"
        trgMaterial_L01C06.HeaderAlign = SUControls.SUGridAlignment.suCenter
        trgMaterial_L01C06.Length = 0
        trgMaterial_L01C06.Scrollbar = SUControls.SUGridScrollBar.suVertical
        trgMaterial_L01C06.VListStyle = 0
        trgMaterial_L01C06.Width = 17
        trgMaterial_L01C06.ZeroIsValid = False
        trgMaterial_L01.Columns.Add(trgMaterial_L01C01)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C02)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C03)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C04)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C05)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C06)
        Me.trgMaterial.Layouts.Add(trgMaterial_L01)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.suZero
        Me.trgMaterial.Location = New System.Drawing.Point(4, 172)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(633, 286)
        Me.trgMaterial.TabIndex = 10
        Me.trgMaterial.TabStop = False
        '
        'txtqtdePedida
        '
        Me.txtqtdePedida.Alignment = SUControls.SUMaskAlignment.suRight
        Me.txtqtdePedida.Caption = "Quantidade Pedida:"
        Me.txtqtdePedida.ConsiderNullAsZero = False
        Me.txtqtdePedida.DataType = SUControls.SUMaskDataType.suInteger
        Me.txtqtdePedida.Enabled = False
        Me.txtqtdePedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdePedida.KeyPreview = True
        Me.txtqtdePedida.Location = New System.Drawing.Point(22, 146)
        Me.txtqtdePedida.Mask = "0"
        Me.txtqtdePedida.Name = "txtqtdePedida"
        Me.txtqtdePedida.Size = New System.Drawing.Size(214, 20)
        Me.txtqtdePedida.TabIndex = 9
        Me.txtqtdePedida.Tag = ""
        Me.txtqtdePedida.ThousandDelimiter = True
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.suRight
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskcdLocalReduzido.DescriptionLength = 30
        Me.mskcdLocalReduzido.Enabled = False
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(22, 76)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.suBoth
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(521, 20)
        Me.mskcdLocalReduzido.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(5, 124)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Descrição do Material:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(283, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 15)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Unidade de Medida:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.Color.Blue
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(392, 104)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(249, 13)
        Me.lblDsUnidade.TabIndex = 6
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(127, 124)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(512, 13)
        Me.lbldaMaterial.TabIndex = 8
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.suDate
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(36, 68)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.suBoth
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 2
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Caption = "Número do Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(28, 92)
        Me.txtnrPedido.MaxLength = 15
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(280, 20)
        Me.txtnrPedido.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.suRight
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskcdAlmoxarifado.DescriptionLength = 40
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(56, 43)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.suBoth
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(575, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "G"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Grava"
        sbbButtonBar_B02.AccessKey = "E"
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Enabled = False
        sbbButtonBar_B02.Text = "Exclui"
        sbbButtonBar_B03.AccessKey = "I"
        sbbButtonBar_B03.Default = True
        sbbButtonBar_B03.Text = "Imprime"
        sbbButtonBar_B04.AccessKey = "L"
        sbbButtonBar_B04.CausesValidation = False
        sbbButtonBar_B04.Default = True
        sbbButtonBar_B04.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B03)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B04)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(651, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmPedido
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(651, 584)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.txtnrPedido)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.HelpContextID = 206000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(257, 213)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pedido de Compra - Materiais de Consumo"
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.txtDsGarantia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDsPrazo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents SSPanel1 As SUControls.SUPictureBox
    Public WithEvents cmdGrava As SUControls.SUCommandButton
    Public WithEvents cmdCancelar As SUControls.SUCommandButton
    Public WithEvents mskcdOrgao As SUControls.SUMask
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents txtDsGarantia As SUControls.SUMask
    Public WithEvents txtDsPrazo As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn
    Public WithEvents txtqtdePedida As SUControls.SUMask
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents Label9 As SUControls.SULabel
    Public WithEvents Label10 As SUControls.SULabel
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents txtnrPedido As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
End Class
