<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaConsumoProjeto
    Inherits SUControls.SUForm

    'Designer fixes to guarantee that Dispose works as expected.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn17 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn18 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn19 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaConsumoProjeto))
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picCriterios = New SUControls.SUPictureBox()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.optTipoValores1 = New SUControls.SUOptionButton()
        Me.optTipoValores0 = New SUControls.SUOptionButton()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optOrdemMaterial0 = New SUControls.SUOptionButton()
        Me.optOrdemMaterial1 = New SUControls.SUOptionButton()
        Me.fraPeriodo = New SUControls.SUFrame()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskcdProjeto = New SUControls.SUMask()
        Me.lbldsProjeto = New SUControls.SULabel()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picMaterial = New SUControls.SUPictureBox()
        Me.trgProjetoMaterial = New SUControls.SUGrid()
        Me.picConsulta_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picClassificacao = New SUControls.SUPictureBox()
        Me.trgProjetoClasse = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picCriterios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picCriterios.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        Me.fraPeriodo.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMaterial.SuspendLayout()
        CType(Me.trgProjetoMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage2.SuspendLayout()
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picClassificacao.SuspendLayout()
        CType(Me.trgProjetoClasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage2)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(4, 47)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(821, 297)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = CType(0, Short)
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 26
        Me.picConsulta.TabMaxWidth = 0.0!
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picCriterios)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(813, 269)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Critérios de seleção"
        '
        'picCriterios
        '
        Me.picCriterios.AutoRedraw = True
        Me.picCriterios.BackColor = System.Drawing.SystemColors.Control
        Me.picCriterios.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picCriterios.Controls.Add(Me.Frame3D6)
        Me.picCriterios.Controls.Add(Me.Frame3D2)
        Me.picCriterios.Controls.Add(Me.Frame3D3)
        Me.picCriterios.Controls.Add(Me.Frame3D4)
        Me.picCriterios.Controls.Add(Me.fraPeriodo)
        Me.picCriterios.Controls.Add(Me.Frame3D1)
        Me.picCriterios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCriterios.ForeColor = System.Drawing.SystemColors.Control
        Me.picCriterios.Location = New System.Drawing.Point(4, 4)
        Me.picCriterios.Name = "picCriterios"
        Me.picCriterios.Size = New System.Drawing.Size(806, 270)
        Me.picCriterios.TabIndex = 0
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(4, 48)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(795, 41)
        Me.Frame3D6.TabIndex = 4
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Tipo de Produto"
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.Location = New System.Drawing.Point(440, 18)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(124, 18)
        Me.chkTipoProduto2.TabIndex = 7
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.Location = New System.Drawing.Point(32, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(159, 18)
        Me.chkTipoProduto0.TabIndex = 5
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.Location = New System.Drawing.Point(252, 18)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(142, 18)
        Me.chkTipoProduto1.TabIndex = 6
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optTipoValores1)
        Me.Frame3D2.Controls.Add(Me.optTipoValores0)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 160)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(149, 89)
        Me.Frame3D2.TabIndex = 13
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Exibir"
        '
        'optTipoValores1
        '
        Me.optTipoValores1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores1.Location = New System.Drawing.Point(12, 56)
        Me.optTipoValores1.Name = "optTipoValores1"
        Me.optTipoValores1.Size = New System.Drawing.Size(135, 18)
        Me.optTipoValores1.TabIndex = 15
        Me.optTipoValores1.TabStop = True
        Me.optTipoValores1.Text = "Mé&dia do período"
        Me.optTipoValores1.UseVisualStyleBackColor = False
        '
        'optTipoValores0
        '
        Me.optTipoValores0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores0.Checked = True
        Me.optTipoValores0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores0.Location = New System.Drawing.Point(12, 24)
        Me.optTipoValores0.Name = "optTipoValores0"
        Me.optTipoValores0.Size = New System.Drawing.Size(139, 18)
        Me.optTipoValores0.TabIndex = 14
        Me.optTipoValores0.TabStop = True
        Me.optTipoValores0.Text = "&Valores totais"
        Me.optTipoValores0.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D3.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D3.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D3.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(4, 92)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(795, 61)
        Me.Frame3D3.TabIndex = 8
        Me.Frame3D3.TabStop = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.sudtNumeric
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(12, 12)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.sumScrollbarAutomatic
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 9
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.sudtNumeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(40, 36)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.sumScrollbarAutomatic
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 11
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(168, 15)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(621, 13)
        Me.lbldsClassificacao.TabIndex = 10
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(168, 40)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(621, 13)
        Me.lbldaMaterial.TabIndex = 12
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optOrdemMaterial0)
        Me.Frame3D4.Controls.Add(Me.optOrdemMaterial1)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(228, 160)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(149, 89)
        Me.Frame3D4.TabIndex = 16
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Totalizar"
        '
        'optOrdemMaterial0
        '
        Me.optOrdemMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdemMaterial0.Checked = True
        Me.optOrdemMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdemMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdemMaterial0.Location = New System.Drawing.Point(44, 24)
        Me.optOrdemMaterial0.Name = "optOrdemMaterial0"
        Me.optOrdemMaterial0.Size = New System.Drawing.Size(91, 18)
        Me.optOrdemMaterial0.TabIndex = 17
        Me.optOrdemMaterial0.TabStop = True
        Me.optOrdemMaterial0.Text = "Ma&terial"
        Me.optOrdemMaterial0.UseVisualStyleBackColor = False
        '
        'optOrdemMaterial1
        '
        Me.optOrdemMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdemMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdemMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdemMaterial1.Location = New System.Drawing.Point(44, 56)
        Me.optOrdemMaterial1.Name = "optOrdemMaterial1"
        Me.optOrdemMaterial1.Size = New System.Drawing.Size(83, 18)
        Me.optOrdemMaterial1.TabIndex = 18
        Me.optOrdemMaterial1.TabStop = True
        Me.optOrdemMaterial1.Text = "P&rojeto"
        Me.optOrdemMaterial1.UseVisualStyleBackColor = False
        '
        'fraPeriodo
        '
        Me.fraPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.fraPeriodo.Controls.Add(Me.mskdtFim)
        Me.fraPeriodo.Controls.Add(Me.mskdtInicio)
        Me.fraPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPeriodo.Location = New System.Drawing.Point(448, 160)
        Me.fraPeriodo.Name = "fraPeriodo"
        Me.fraPeriodo.Size = New System.Drawing.Size(145, 89)
        Me.fraPeriodo.TabIndex = 19
        Me.fraPeriodo.TabStop = False
        Me.fraPeriodo.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(12, 60)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.sumScrollbarAutomatic
        Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFim.TabIndex = 21
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(12, 24)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.sumScrollbarAutomatic
        Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicio.TabIndex = 20
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdProjeto)
        Me.Frame3D1.Controls.Add(Me.lbldsProjeto)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(795, 45)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.sudtNumeric
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpButton = True
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(32, 16)
        Me.mskcdProjeto.Mask = "#####"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.sumScrollbarAutomatic
        Me.mskcdProjeto.Size = New System.Drawing.Size(112, 20)
        Me.mskcdProjeto.TabIndex = 2
        '
        'lbldsProjeto
        '
        Me.lbldsProjeto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsProjeto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsProjeto.Location = New System.Drawing.Point(150, 20)
        Me.lbldsProjeto.Name = "lbldsProjeto"
        Me.lbldsProjeto.Size = New System.Drawing.Size(639, 13)
        Me.lbldsProjeto.TabIndex = 3
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picMaterial)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(813, 269)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Produto"
        '
        'picMaterial
        '
        Me.picMaterial.AutoRedraw = True
        Me.picMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.picMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picMaterial.Controls.Add(Me.trgProjetoMaterial)
        Me.picMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMaterial.ForeColor = System.Drawing.SystemColors.Control
        Me.picMaterial.Location = New System.Drawing.Point(4, 4)
        Me.picMaterial.Name = "picMaterial"
        Me.picMaterial.Size = New System.Drawing.Size(810, 270)
        Me.picMaterial.TabIndex = 22
        '
        'trgProjetoMaterial
        '
        Me.trgProjetoMaterial.AutoRedraw = True
        Me.trgProjetoMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProjetoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProjetoMaterial.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn1.Visible = False
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn2.Header = "Projeto"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 30
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn3.Header = "Código"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 10
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn4.Header = "Descrição"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 25
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn5.Header = "Unid."
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 5
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn6.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn6.Header = "Requisitado"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 16
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn7.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn7.Header = "Entregue"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 16
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn8.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn8.Header = "Reprimido"
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 16
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn9.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn9.Header = "Devolvido"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 16
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn10.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn10.Header = "Valor"
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn10.Length = 0
        SUGridColumn10.Mask = "#,##0.00"
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn10.VListStyle = 0
        SUGridColumn10.Width = 12
        SUGridColumn10.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        SUGridLayout1.Columns.Add(SUGridColumn7)
        SUGridLayout1.Columns.Add(SUGridColumn8)
        SUGridLayout1.Columns.Add(SUGridColumn9)
        SUGridLayout1.Columns.Add(SUGridColumn10)
        Me.trgProjetoMaterial.Layouts.Add(SUGridLayout1)
        Me.trgProjetoMaterial.LineInsertType = SUControls.SUGridLineInsertType.suNone
        Me.trgProjetoMaterial.Location = New System.Drawing.Point(4, 4)
        Me.trgProjetoMaterial.Name = "trgProjetoMaterial"
        Me.trgProjetoMaterial.RemoveEmptyRowOnExit = True
        Me.trgProjetoMaterial.Size = New System.Drawing.Size(800, 250)
        Me.trgProjetoMaterial.TabIndex = 23
        '
        'picConsulta_TabPage2
        '
        Me.picConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage2.Controls.Add(Me.picClassificacao)
        Me.picConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage2.Name = "picConsulta_TabPage2"
        Me.picConsulta_TabPage2.Size = New System.Drawing.Size(813, 269)
        Me.picConsulta_TabPage2.TabIndex = 2
        Me.picConsulta_TabPage2.Text = "Classificação"
        '
        'picClassificacao
        '
        Me.picClassificacao.AutoRedraw = True
        Me.picClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picClassificacao.Controls.Add(Me.trgProjetoClasse)
        Me.picClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picClassificacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.Location = New System.Drawing.Point(4, 4)
        Me.picClassificacao.Name = "picClassificacao"
        Me.picClassificacao.Size = New System.Drawing.Size(806, 270)
        Me.picClassificacao.TabIndex = 24
        '
        'trgProjetoClasse
        '
        Me.trgProjetoClasse.AutoRedraw = True
        Me.trgProjetoClasse.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProjetoClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProjetoClasse.KeyPreview = True
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn11.Visible = False
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 0
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn12.Header = "Projeto"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn12.Length = 0
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 30
        SUGridColumn12.ZeroIsValid = False
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn13.Header = "Classificação"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn13.Length = 0
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn13.VListStyle = 0
        SUGridColumn13.Width = 30
        SUGridColumn13.ZeroIsValid = False
        SUGridColumn14.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn14.Header = "Unid."
        SUGridColumn14.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn14.Length = 0
        SUGridColumn14.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn14.VListStyle = 0
        SUGridColumn14.Width = 5
        SUGridColumn14.ZeroIsValid = False
        SUGridColumn15.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn15.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn15.Header = "Requisitado"
        SUGridColumn15.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn15.Length = 0
        SUGridColumn15.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn15.VListStyle = 0
        SUGridColumn15.Width = 16
        SUGridColumn15.ZeroIsValid = False
        SUGridColumn16.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn16.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn16.Header = "Entregue"
        SUGridColumn16.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn16.Length = 0
        SUGridColumn16.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn16.VListStyle = 0
        SUGridColumn16.Width = 16
        SUGridColumn16.ZeroIsValid = False
        SUGridColumn17.Alignment = SUControls.SUGridAlignment.sualLeft
        SUGridColumn17.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn17.Header = "Reprimido"
        SUGridColumn17.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        SUGridColumn17.Length = 0
        SUGridColumn17.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn17.VListStyle = 0
        SUGridColumn17.Width = 16
        SUGridColumn17.ZeroIsValid = False
        SUGridColumn18.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn18.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn18.Header = "Devolvido"
        SUGridColumn18.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn18.Length = 0
        SUGridColumn18.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn18.VListStyle = 0
        SUGridColumn18.Width = 16
        SUGridColumn18.ZeroIsValid = False
        SUGridColumn19.Alignment = SUControls.SUGridAlignment.sualCenter
        SUGridColumn19.DataType = SUControls.SUGridColumnDataType.sugcNumeric
        SUGridColumn19.Header = "Valor"
        SUGridColumn19.HeaderAlign = SUControls.SUGridAlignment.sualCenter
        SUGridColumn19.Length = 0
        SUGridColumn19.Mask = "#,##0.00"
        SUGridColumn19.Scrollbar = SUControls.SUGridScrollBar.suScrollbarAutomatic
        SUGridColumn19.VListStyle = 0
        SUGridColumn19.Width = 12
        SUGridColumn19.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn11)
        SUGridLayout2.Columns.Add(SUGridColumn12)
        SUGridLayout2.Columns.Add(SUGridColumn13)
        SUGridLayout2.Columns.Add(SUGridColumn14)
        SUGridLayout2.Columns.Add(SUGridColumn15)
        SUGridLayout2.Columns.Add(SUGridColumn16)
        SUGridLayout2.Columns.Add(SUGridColumn17)
        SUGridLayout2.Columns.Add(SUGridColumn18)
        SUGridLayout2.Columns.Add(SUGridColumn19)
        Me.trgProjetoClasse.Layouts.Add(SUGridLayout2)
        Me.trgProjetoClasse.LineInsertType = SUControls.SUGridLineInsertType.suNone
        Me.trgProjetoClasse.Location = New System.Drawing.Point(4, 4)
        Me.trgProjetoClasse.Name = "trgProjetoClasse"
        Me.trgProjetoClasse.RemoveEmptyRowOnExit = True
        Me.trgProjetoClasse.Size = New System.Drawing.Size(795, 250)
        Me.trgProjetoClasse.TabIndex = 25
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "O"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Consulta"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(834, 39)
        Me.sbbButtonBar.TabIndex = 27
        '
        'frmConsultaConsumoProjeto
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(834, 354)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picConsulta)
        Me.HelpContextID = 306000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(109, 138)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaConsumoProjeto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consumo por Projeto"
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picCriterios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picCriterios.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        Me.fraPeriodo.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMaterial.ResumeLayout(False)
        CType(Me.trgProjetoMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage2.ResumeLayout(False)
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picClassificacao.ResumeLayout(False)
        CType(Me.trgProjetoClasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picCriterios As SUControls.SUPictureBox
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optTipoValores1 As SUControls.SUOptionButton
    Public WithEvents optTipoValores0 As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optOrdemMaterial0 As SUControls.SUOptionButton
    Public WithEvents optOrdemMaterial1 As SUControls.SUOptionButton
    Public WithEvents fraPeriodo As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents lbldsProjeto As SUControls.SULabel
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picMaterial As SUControls.SUPictureBox
    Public WithEvents trgProjetoMaterial As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picClassificacao As SUControls.SUPictureBox
    Public WithEvents trgProjetoClasse As SUControls.SUGrid
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
End Class
