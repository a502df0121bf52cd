Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaMaterial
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
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UserDesignedButtonInfo_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim UserDesignedButtonInfo_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim UserDesignedGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim UserDesignedGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim UserDesignedGridColumn_L02C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn_L02C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn_L02C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim UserDesignedGridColumn_L02C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaMaterial))
        Me.chkBloqueio = New SUControls.SUCheckBox
        Me.chkinEstocavel = New SUControls.SUCheckBox
        Me.chkinControleVencimento = New SUControls.SUCheckBox
        Me.chkinControleLocalFisico = New SUControls.SUCheckBox
        Me.chkinIncideIPI = New SUControls.SUCheckBox
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdMaterial = New SUControls.SUMask
        Me.trgAlmoxarifado = New SUControls.SUGrid
        Me.lbldsLocalFisico = New SUControls.SULabel
        Me.lblperIPI = New SUControls.SULabel
        Me.lblLocalFisico = New SUControls.SULabel
        Me.lblcdLocalFisico = New SUControls.SULabel
        Me.lbldsMaterial = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldsUnidadeMedida = New SUControls.SULabel
        Me.Label5 = New SUControls.SULabel
        Me.Label4 = New SUControls.SULabel
        Me.Label3 = New SUControls.SULabel
        Me.Label8 = New SUControls.SULabel
        Me.trgParametrosConsumoMensal = New SUControls.SUGrid
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgParametrosConsumoMensal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBloqueio
        '
        Me.chkBloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueio.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBloqueio.Enabled = False
        Me.chkBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueio.Location = New System.Drawing.Point(192, 204)
        Me.chkBloqueio.Name = "chkBloqueio"
        Me.chkBloqueio.Size = New System.Drawing.Size(83, 18)
        Me.chkBloqueio.TabIndex = 20
        Me.chkBloqueio.Text = "Bloqueado"
        Me.chkBloqueio.UseVisualStyleBackColor = False
        '
        'chkinEstocavel
        '
        Me.chkinEstocavel.BackColor = System.Drawing.SystemColors.Control
        Me.chkinEstocavel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkinEstocavel.Enabled = False
        Me.chkinEstocavel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinEstocavel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinEstocavel.HelpContextID = 106000008
        Me.chkinEstocavel.Location = New System.Drawing.Point(42, 204)
        Me.chkinEstocavel.Name = "chkinEstocavel"
        Me.chkinEstocavel.Size = New System.Drawing.Size(119, 18)
        Me.chkinEstocavel.TabIndex = 19
        Me.chkinEstocavel.Text = "&Material Estocável "
        Me.chkinEstocavel.UseVisualStyleBackColor = False
        '
        'chkinControleVencimento
        '
        Me.chkinControleVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.chkinControleVencimento.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkinControleVencimento.Enabled = False
        Me.chkinControleVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinControleVencimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinControleVencimento.HelpContextID = 106000008
        Me.chkinControleVencimento.Location = New System.Drawing.Point(324, 186)
        Me.chkinControleVencimento.Name = "chkinControleVencimento"
        Me.chkinControleVencimento.Size = New System.Drawing.Size(131, 18)
        Me.chkinControleVencimento.TabIndex = 18
        Me.chkinControleVencimento.Text = "Controla Vencimento "
        Me.chkinControleVencimento.UseVisualStyleBackColor = False
        '
        'chkinControleLocalFisico
        '
        Me.chkinControleLocalFisico.BackColor = System.Drawing.SystemColors.Control
        Me.chkinControleLocalFisico.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkinControleLocalFisico.Enabled = False
        Me.chkinControleLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinControleLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinControleLocalFisico.Location = New System.Drawing.Point(28, 184)
        Me.chkinControleLocalFisico.Name = "chkinControleLocalFisico"
        Me.chkinControleLocalFisico.Size = New System.Drawing.Size(133, 18)
        Me.chkinControleLocalFisico.TabIndex = 17
        Me.chkinControleLocalFisico.Text = "Controla Local Físico"
        Me.chkinControleLocalFisico.UseVisualStyleBackColor = False
        '
        'chkinIncideIPI
        '
        Me.chkinIncideIPI.BackColor = System.Drawing.SystemColors.Control
        Me.chkinIncideIPI.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkinIncideIPI.Enabled = False
        Me.chkinIncideIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinIncideIPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinIncideIPI.Location = New System.Drawing.Point(196, 186)
        Me.chkinIncideIPI.Name = "chkinIncideIPI"
        Me.chkinIncideIPI.Size = New System.Drawing.Size(79, 18)
        Me.chkinIncideIPI.TabIndex = 16
        Me.chkinIncideIPI.Text = "Incide IPI"
        Me.chkinIncideIPI.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        UserDesignedButtonInfo_B01.AccessKey = "O"
        UserDesignedButtonInfo_B01.Default = True
        UserDesignedButtonInfo_B01.Text = "Consulta"
        UserDesignedButtonInfo_B02.AccessKey = "L"
        UserDesignedButtonInfo_B02.CausesValidation = False
        UserDesignedButtonInfo_B02.Default = False
        UserDesignedButtonInfo_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(UserDesignedButtonInfo_B01)
        Me.sbbButtonBar.Buttons.Add(UserDesignedButtonInfo_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(564, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Código:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.text
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 301100001
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(13, 45)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.ScrollbarsBoth
        Me.mskcdMaterial.Size = New System.Drawing.Size(116, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'trgAlmoxarifado
        '
        Me.trgAlmoxarifado.AutoRedraw = True
        Me.trgAlmoxarifado.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAlmoxarifado.Header = "Parâmetros de Controle do Estoque - Por Quantidade"
        Me.trgAlmoxarifado.KeyPreview = True
        UserDesignedGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        UserDesignedGridColumn1.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn1.Field = "cdAlmoxarifado"
        UserDesignedGridColumn1.Header = "Almoxarifado"
        UserDesignedGridColumn1.Length = 0
        UserDesignedGridColumn1.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn1.VListStyle = 0
        UserDesignedGridColumn1.Width = 40
        UserDesignedGridColumn1.ZeroIsValid = False
        UserDesignedGridColumn2.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn2.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn2.FetchAttributes = True
        UserDesignedGridColumn2.Header = "Qtde Mínima"
        UserDesignedGridColumn2.Length = 0
        UserDesignedGridColumn2.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn2.VListStyle = 0
        UserDesignedGridColumn2.Width = 12
        UserDesignedGridColumn2.ZeroIsValid = False
        UserDesignedGridColumn3.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn3.Field = "cdMaterial"
        UserDesignedGridColumn3.Header = "Qtde Média"
        UserDesignedGridColumn3.Length = 0
        UserDesignedGridColumn3.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn3.VListStyle = 0
        UserDesignedGridColumn3.Width = 12
        UserDesignedGridColumn3.ZeroIsValid = False
        UserDesignedGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn4.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn4.FetchAttributes = True
        UserDesignedGridColumn4.Header = "Qtde Máxima"
        UserDesignedGridColumn4.Length = 0
        UserDesignedGridColumn4.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn4.VListStyle = 0
        UserDesignedGridColumn4.Width = 12
        UserDesignedGridColumn4.ZeroIsValid = False
        UserDesignedGridColumn5.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn5.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn5.FetchAttributes = True
        UserDesignedGridColumn5.Header = "% Reposição"
        UserDesignedGridColumn5.Length = 0
        UserDesignedGridColumn5.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn5.VListStyle = 0
        UserDesignedGridColumn5.Width = 12
        UserDesignedGridColumn5.ZeroIsValid = False
        UserDesignedGridLayout1.Columns.Add(UserDesignedGridColumn1)
        UserDesignedGridLayout1.Columns.Add(UserDesignedGridColumn2)
        UserDesignedGridLayout1.Columns.Add(UserDesignedGridColumn3)
        UserDesignedGridLayout1.Columns.Add(UserDesignedGridColumn4)
        UserDesignedGridLayout1.Columns.Add(UserDesignedGridColumn5)
        Me.trgAlmoxarifado.Layouts.Add(UserDesignedGridLayout1)
        Me.trgAlmoxarifado.LineInsertType = SUControls.SUGridLineInsertType.Down
        Me.trgAlmoxarifado.Location = New System.Drawing.Point(8, 224)
        Me.trgAlmoxarifado.Name = "trgAlmoxarifado"
        Me.trgAlmoxarifado.RemoveEmptyRowOnExit = True
        Me.trgAlmoxarifado.Size = New System.Drawing.Size(549, 85)
        Me.trgAlmoxarifado.TabIndex = 15
        '
        'lbldsLocalFisico
        '
        Me.lbldsLocalFisico.BackColor = System.Drawing.Color.White
        Me.lbldsLocalFisico.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocalFisico.Location = New System.Drawing.Point(200, 163)
        Me.lbldsLocalFisico.Name = "lbldsLocalFisico"
        Me.lbldsLocalFisico.Size = New System.Drawing.Size(322, 17)
        Me.lbldsLocalFisico.TabIndex = 21
        '
        'lblperIPI
        '
        Me.lblperIPI.BackColor = System.Drawing.Color.White
        Me.lblperIPI.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lblperIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblperIPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblperIPI.Location = New System.Drawing.Point(349, 140)
        Me.lblperIPI.Name = "lblperIPI"
        Me.lblperIPI.Size = New System.Drawing.Size(174, 17)
        Me.lblperIPI.TabIndex = 4
        '
        'lblLocalFisico
        '
        Me.lblLocalFisico.AutoSize = True
        Me.lblLocalFisico.BackColor = System.Drawing.Color.White
        Me.lblLocalFisico.BackStyle = VB6BackStyleConstants.vbTransparent
        Me.lblLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLocalFisico.Location = New System.Drawing.Point(32, 164)
        Me.lblLocalFisico.Name = "lblLocalFisico"
        Me.lblLocalFisico.Size = New System.Drawing.Size(105, 13)
        Me.lblLocalFisico.TabIndex = 14
        Me.lblLocalFisico.Text = "Local Físico Padrão:"
        Me.lblLocalFisico.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblcdLocalFisico
        '
        Me.lblcdLocalFisico.BackColor = System.Drawing.Color.White
        Me.lblcdLocalFisico.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lblcdLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcdLocalFisico.Location = New System.Drawing.Point(137, 163)
        Me.lblcdLocalFisico.Name = "lblcdLocalFisico"
        Me.lblcdLocalFisico.Size = New System.Drawing.Size(58, 17)
        Me.lblcdLocalFisico.TabIndex = 13
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.White
        Me.lbldsMaterial.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(137, 43)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(417, 42)
        Me.lbldsMaterial.TabIndex = 12
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.White
        Me.lbldaMaterial.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(137, 92)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(418, 17)
        Me.lbldaMaterial.TabIndex = 5
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.White
        Me.lbldsClassificacao.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(137, 116)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(418, 17)
        Me.lbldsClassificacao.TabIndex = 6
        '
        'lbldsUnidadeMedida
        '
        Me.lbldsUnidadeMedida.BackColor = System.Drawing.Color.White
        Me.lbldsUnidadeMedida.BorderStyle = VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsUnidadeMedida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsUnidadeMedida.Location = New System.Drawing.Point(137, 140)
        Me.lbldsUnidadeMedida.Name = "lbldsUnidadeMedida"
        Me.lbldsUnidadeMedida.Size = New System.Drawing.Size(107, 17)
        Me.lbldsUnidadeMedida.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(34, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Unidade de Medida:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VB6BackStyleConstants.vbTransparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(65, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Classificação:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VB6BackStyleConstants.vbTransparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(48, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Nome Abreviado:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.BackStyle = VB6BackStyleConstants.vbTransparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(260, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Percentual do IPI:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgParametrosConsumoMensal
        '
        Me.trgParametrosConsumoMensal.AutoRedraw = True
        Me.trgParametrosConsumoMensal.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgParametrosConsumoMensal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgParametrosConsumoMensal.Header = "Parâmetros de Controle do Estoque - Por Consumo Mensal"
        Me.trgParametrosConsumoMensal.KeyPreview = True
        UserDesignedGridColumn_L02C01.Alignment = SUControls.SUGridAlignment.Left
        UserDesignedGridColumn_L02C01.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn_L02C01.Field = "cdAlmoxarifado"
        UserDesignedGridColumn_L02C01.Header = "Almoxarifado"
        UserDesignedGridColumn_L02C01.Length = 0
        UserDesignedGridColumn_L02C01.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn_L02C01.VListStyle = 0
        UserDesignedGridColumn_L02C01.Width = 40
        UserDesignedGridColumn_L02C01.ZeroIsValid = False
        UserDesignedGridColumn_L02C02.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn_L02C02.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn_L02C02.FetchAttributes = True
        UserDesignedGridColumn_L02C02.Header = "Meses Est. Máx."
        UserDesignedGridColumn_L02C02.Length = 0
        UserDesignedGridColumn_L02C02.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn_L02C02.VListStyle = 0
        UserDesignedGridColumn_L02C02.Width = 14
        UserDesignedGridColumn_L02C02.ZeroIsValid = False
        UserDesignedGridColumn_L02C05.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn_L02C05.Field = "cdMaterial"
        UserDesignedGridColumn_L02C05.Header = "Meses Est. Mín."
        UserDesignedGridColumn_L02C05.Length = 0
        UserDesignedGridColumn_L02C05.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn_L02C05.VListStyle = 0
        UserDesignedGridColumn_L02C05.Width = 14
        UserDesignedGridColumn_L02C05.ZeroIsValid = False
        UserDesignedGridColumn_L02C06.Alignment = SUControls.SUGridAlignment.Right
        UserDesignedGridColumn_L02C06.DataType = SUControls.SUGridColumnDataType.maiuscula
        UserDesignedGridColumn_L02C06.FetchAttributes = True
        UserDesignedGridColumn_L02C06.Header = "Meses Cálc. Cons. Mensal"
        UserDesignedGridColumn_L02C06.Length = 0
        UserDesignedGridColumn_L02C06.Scrollbar = SUControls.SUGridScrollBar.Both
        UserDesignedGridColumn_L02C06.VListStyle = 0
        UserDesignedGridColumn_L02C06.Width = 14
        UserDesignedGridColumn_L02C06.ZeroIsValid = False
        UserDesignedGridLayout2.Columns.Add(UserDesignedGridColumn_L02C01)
        UserDesignedGridLayout2.Columns.Add(UserDesignedGridColumn_L02C02)
        UserDesignedGridLayout2.Columns.Add(UserDesignedGridColumn_L02C05)
        UserDesignedGridLayout2.Columns.Add(UserDesignedGridColumn_L02C06)
        Me.trgParametrosConsumoMensal.Layouts.Add(UserDesignedGridLayout2)
        Me.trgParametrosConsumoMensal.LineInsertType = SUControls.SUGridLineInsertType.Down
        Me.trgParametrosConsumoMensal.Location = New System.Drawing.Point(8, 320)
        Me.trgParametrosConsumoMensal.Name = "trgParametrosConsumoMensal"
        Me.trgParametrosConsumoMensal.RemoveEmptyRowOnExit = True
        Me.trgParametrosConsumoMensal.Size = New System.Drawing.Size(549, 85)
        Me.trgParametrosConsumoMensal.TabIndex = 22
        '
        'frmConsultaMaterial
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(564, 414)
        Me.Controls.Add(Me.trgParametrosConsumoMensal)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueio)
        Me.Controls.Add(Me.chkinEstocavel)
        Me.Controls.Add(Me.chkinControleVencimento)
        Me.Controls.Add(Me.chkinControleLocalFisico)
        Me.Controls.Add(Me.chkinIncideIPI)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.trgAlmoxarifado)
        Me.Controls.Add(Me.lbldsLocalFisico)
        Me.Controls.Add(Me.lblperIPI)
        Me.Controls.Add(Me.lblLocalFisico)
        Me.Controls.Add(Me.lblcdLocalFisico)
        Me.Controls.Add(Me.lbldsMaterial)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldsUnidadeMedida)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label8)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 301100000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(235, 111)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MNESTILO"
        Me.Text = "Materiais de Consumo"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgParametrosConsumoMensal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chkBloqueio As SUControls.SUCheckBox
    Public WithEvents chkinEstocavel As SUControls.SUCheckBox
    Public WithEvents chkinControleVencimento As SUControls.SUCheckBox
    Public WithEvents chkinControleLocalFisico As SUControls.SUCheckBox
    Public WithEvents chkinIncideIPI As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents trgAlmoxarifado As SUControls.SUGrid
    Public trgAlmoxarifado_L01 As SUControls.SUGridLayout
    Public trgAlmoxarifado_L01C01 As SUControls.SUGridColumn
    Public trgAlmoxarifado_L01C02 As SUControls.SUGridColumn
    Public trgAlmoxarifado_L01C03 As SUControls.SUGridColumn
    Public trgAlmoxarifado_L01C04 As SUControls.SUGridColumn
    Public trgAlmoxarifado_L01C05 As SUControls.SUGridColumn
    Public WithEvents lbldsLocalFisico As SUControls.SULabel
    Public WithEvents lblperIPI As SUControls.SULabel
    Public WithEvents lblLocalFisico As SUControls.SULabel
    Public WithEvents lblcdLocalFisico As SUControls.SULabel
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldsUnidadeMedida As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents Label8 As SUControls.SULabel
    Public WithEvents trgParametrosConsumoMensal As SUControls.SUGrid

End Class
