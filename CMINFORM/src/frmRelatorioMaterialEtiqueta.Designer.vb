Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioMaterialEtiqueta
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the SUControls Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the SUControls Form Designer
    'It can be modified using the SUControls Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TrGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim TrGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim TrGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
        Dim TrGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim TrGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
        Dim TrGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim TrGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
        Dim TrGridVListItem4 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
        Dim TrGridVListItem5 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioMaterialEtiqueta))
        Me.fraNotaFiscal = New SUControls.SUFrame
        Me.mskNrSerie = New SUControls.SUMask
        Me.mskNrNota = New SUControls.SUMask
        Me.mskcdFornecedor = New SUControls.SUMask
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.Frame2 = New SUControls.SUFrame
        Me.chkBloqueado = New SUControls.SUCheckBox
        Me.Frame1 = New SUControls.SUFrame
        Me.optCodigo = New SUControls.SUOptionButton
        Me.optDescricao = New SUControls.SUOptionButton
        Me.fraGrid = New SUControls.SUFrame
        Me.trgMaterial = New SUControls.SUGrid
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskColunaInicio = New SUControls.SUMask
        Me.mskLinhaInicio = New SUControls.SUMask
        Me.fraCadastro = New SUControls.SUFrame
        Me.mskQtdEtiqueta = New SUControls.SUMask
        Me.mskcdAlmoxarifado2 = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.mskUnidadeGestora2 = New SUControls.SUMask
        Me.lbldsAlmoxarifado2 = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lblChamada = New SUControls.SULabel
        Me.fraNotaFiscal.SuspendLayout()
        CType(Me.mskNrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraGrid.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskColunaInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLinhaInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCadastro.SuspendLayout()
        CType(Me.mskQtdEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraNotaFiscal
        '
        Me.fraNotaFiscal.BackColor = System.Drawing.SystemColors.Control
        Me.fraNotaFiscal.Controls.Add(Me.mskNrSerie)
        Me.fraNotaFiscal.Controls.Add(Me.mskNrNota)
        Me.fraNotaFiscal.Controls.Add(Me.mskcdFornecedor)
        Me.fraNotaFiscal.Controls.Add(Me.mskcdAlmoxarifado)
        Me.fraNotaFiscal.Controls.Add(Me.mskUnidadeGestora)
        Me.fraNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraNotaFiscal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraNotaFiscal.Location = New System.Drawing.Point(4, 35)
        Me.fraNotaFiscal.Name = "fraNotaFiscal"
        Me.fraNotaFiscal.Size = New System.Drawing.Size(533, 119)
        Me.fraNotaFiscal.TabIndex = 1
        Me.fraNotaFiscal.TabStop = False
        '
        'mskNrSerie
        '
        Me.mskNrSerie.Caption = "Série:"
        Me.mskNrSerie.ConsiderNullAsZero = False
        Me.mskNrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrSerie.HelpButton = True
        Me.mskNrSerie.KeyPreview = True
        Me.mskNrSerie.Location = New System.Drawing.Point(286, 88)
        Me.mskNrSerie.MaxLength = 32767
        Me.mskNrSerie.Name = "mskNrSerie"
        Me.mskNrSerie.Size = New System.Drawing.Size(115, 20)
        Me.mskNrSerie.TabIndex = 5
        '
        'mskNrNota
        '
        Me.mskNrNota.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskNrNota.Caption = "Nota de Compra:"
        Me.mskNrNota.ConsiderNullAsZero = False
        Me.mskNrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNota.HelpButton = True
        Me.mskNrNota.KeyPreview = True
        Me.mskNrNota.Location = New System.Drawing.Point(8, 88)
        Me.mskNrNota.MaxLength = 32767
        Me.mskNrNota.Name = "mskNrNota"
        Me.mskNrNota.Size = New System.Drawing.Size(249, 20)
        Me.mskNrNota.TabIndex = 4
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdFornecedor.DescriptionLength = 25
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(28, 64)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskcdFornecedor.Size = New System.Drawing.Size(412, 20)
        Me.mskcdFornecedor.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 25
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(24, 40)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(416, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 16)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.chkBloqueado)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(276, 172)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(261, 39)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Bloqueio de Materiais"
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(28, 18)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(123, 18)
        Me.chkBloqueado.TabIndex = 8
        Me.chkBloqueado.Text = "I&ncluir Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.optCodigo)
        Me.Frame1.Controls.Add(Me.optDescricao)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 172)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(269, 39)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Ordenação"
        '
        'optCodigo
        '
        Me.optCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.optCodigo.Checked = True
        Me.optCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCodigo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCodigo.Location = New System.Drawing.Point(40, 18)
        Me.optCodigo.Name = "optCodigo"
        Me.optCodigo.Size = New System.Drawing.Size(91, 18)
        Me.optCodigo.TabIndex = 6
        Me.optCodigo.TabStop = True
        Me.optCodigo.Text = "Código"
        Me.optCodigo.UseVisualStyleBackColor = False
        '
        'optDescricao
        '
        Me.optDescricao.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricao.Location = New System.Drawing.Point(132, 18)
        Me.optDescricao.Name = "optDescricao"
        Me.optDescricao.Size = New System.Drawing.Size(91, 18)
        Me.optDescricao.TabIndex = 7
        Me.optDescricao.TabStop = True
        Me.optDescricao.Text = "Descrição"
        Me.optDescricao.UseVisualStyleBackColor = False
        '
        'fraGrid
        '
        Me.fraGrid.BackColor = System.Drawing.SystemColors.Control
        Me.fraGrid.Controls.Add(Me.trgMaterial)
        Me.fraGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraGrid.Location = New System.Drawing.Point(4, 214)
        Me.fraGrid.Name = "fraGrid"
        Me.fraGrid.Size = New System.Drawing.Size(533, 131)
        Me.fraGrid.TabIndex = 5
        Me.fraGrid.TabStop = False
        Me.fraGrid.Text = "Materiais"
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.Editable = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        TrGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        TrGridColumn1.DataType = SUControls.SUGridColumnDataType.Numeric
        TrGridColumn1.Header = "Código"
        TrGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        TrGridColumn1.Length = 0
        TrGridColumn1.Mask = "#######"
        TrGridColumn1.Scrollbar = SUControls.SUGridScrollBar.suNone
        TrGridVListItem3.Data = "N 7,0"
        TrGridVListItem3.Text = "N"
        TrGridColumn1.VList.Add(TrGridVListItem3)
        TrGridColumn1.VListDefault = 1
        TrGridColumn1.VListStyle = SUControls.SUGridVListStyle.suFixed
        TrGridColumn1.Width = 9
        TrGridColumn1.ZeroIsValid = False
        TrGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        TrGridColumn2.Header = "Descrição do Material"
        TrGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        TrGridColumn2.Length = 51
        TrGridColumn2.Scrollbar = SUControls.SUGridScrollBar.suNone
        TrGridVListItem4.Data = "A"
        TrGridVListItem4.Text = "A"
        TrGridColumn2.VList.Add(TrGridVListItem4)
        TrGridColumn2.VListDefault = 1
        TrGridColumn2.VListStyle = SUControls.SUGridVListStyle.suFixed
        TrGridColumn2.Width = 51
        TrGridColumn2.ZeroIsValid = False
        TrGridColumn3.Alignment = SUControls.SUGridAlignment.Right
        TrGridColumn3.DataType = SUControls.SUGridColumnDataType.Numeric
        TrGridColumn3.Editable = True
        TrGridColumn3.Header = "Quantidade de Etiquetas"
        TrGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Right
        TrGridColumn3.LeaveIfEmpty = True
        TrGridColumn3.LeaveIfZero = True
        TrGridColumn3.Length = 0
        TrGridColumn3.Mask = "####"
        TrGridColumn3.Required = True
        TrGridColumn3.Scrollbar = SUControls.SUGridScrollBar.suNone
        TrGridVListItem1.Data = "N 4,0"
        TrGridVListItem1.Text = "N"
        TrGridVListItem2.Data = "O"
        TrGridVListItem2.Text = "S"
        TrGridVListItem5.Data = "S"
        TrGridVListItem5.Text = "S"
        TrGridColumn3.VList.Add(TrGridVListItem1)
        TrGridColumn3.VList.Add(TrGridVListItem2)
        TrGridColumn3.VList.Add(TrGridVListItem5)
        TrGridColumn3.VListDefault = 1
        TrGridColumn3.VListStyle = SUControls.SUGridVListStyle.suFixed
        TrGridColumn3.Width = 21
        TrGridColumn3.ZeroIsValid = False
        TrGridLayout1.Columns.Add(TrGridColumn1)
        TrGridLayout1.Columns.Add(TrGridColumn2)
        TrGridLayout1.Columns.Add(TrGridColumn3)
        Me.trgMaterial.Layouts.Add(TrGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.suAfter
        Me.trgMaterial.Location = New System.Drawing.Point(8, 16)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(517, 106)
        Me.trgMaterial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "C"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Consulta"
        SUButtonBarButton2.AccessKey = "I"
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Imprime"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(543, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskColunaInicio
        '
        Me.mskColunaInicio.ConsiderNullAsZero = False
        Me.mskColunaInicio.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskColunaInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskColunaInicio.HelpContextID = 990120006
        Me.mskColunaInicio.KeyPreview = True
        Me.mskColunaInicio.Location = New System.Drawing.Point(56, 357)
        Me.mskColunaInicio.Mask = "#0"
        Me.mskColunaInicio.Name = "mskColunaInicio"
        Me.mskColunaInicio.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskColunaInicio.Size = New System.Drawing.Size(25, 20)
        Me.mskColunaInicio.TabIndex = 22
        Me.mskColunaInicio.Visible = False
        '
        'mskLinhaInicio
        '
        Me.mskLinhaInicio.ConsiderNullAsZero = False
        Me.mskLinhaInicio.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskLinhaInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLinhaInicio.HelpContextID = 990120006
        Me.mskLinhaInicio.KeyPreview = True
        Me.mskLinhaInicio.Location = New System.Drawing.Point(0, 357)
        Me.mskLinhaInicio.Mask = "#0"
        Me.mskLinhaInicio.Name = "mskLinhaInicio"
        Me.mskLinhaInicio.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskLinhaInicio.Size = New System.Drawing.Size(25, 20)
        Me.mskLinhaInicio.TabIndex = 23
        Me.mskLinhaInicio.Visible = False
        '
        'fraCadastro
        '
        Me.fraCadastro.BackColor = System.Drawing.SystemColors.Control
        Me.fraCadastro.Controls.Add(Me.mskQtdEtiqueta)
        Me.fraCadastro.Controls.Add(Me.mskcdAlmoxarifado2)
        Me.fraCadastro.Controls.Add(Me.mskcdMaterial)
        Me.fraCadastro.Controls.Add(Me.mskcdClasseReduzido)
        Me.fraCadastro.Controls.Add(Me.mskUnidadeGestora2)
        Me.fraCadastro.Controls.Add(Me.lbldsAlmoxarifado2)
        Me.fraCadastro.Controls.Add(Me.lbldaMaterial)
        Me.fraCadastro.Controls.Add(Me.lbldsClassificacao)
        Me.fraCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCadastro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCadastro.Location = New System.Drawing.Point(4, 36)
        Me.fraCadastro.Name = "fraCadastro"
        Me.fraCadastro.Size = New System.Drawing.Size(533, 133)
        Me.fraCadastro.TabIndex = 2
        Me.fraCadastro.TabStop = False
        '
        'mskQtdEtiqueta
        '
        Me.mskQtdEtiqueta.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskQtdEtiqueta.Caption = "Quantidade de Etiquetas:"
        Me.mskQtdEtiqueta.ConsiderNullAsZero = False
        Me.mskQtdEtiqueta.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskQtdEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskQtdEtiqueta.KeyPreview = True
        Me.mskQtdEtiqueta.Location = New System.Drawing.Point(10, 108)
        Me.mskQtdEtiqueta.Mask = "######"
        Me.mskQtdEtiqueta.Name = "mskQtdEtiqueta"
        Me.mskQtdEtiqueta.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskQtdEtiqueta.Size = New System.Drawing.Size(180, 20)
        Me.mskQtdEtiqueta.TabIndex = 4
        '
        'mskcdAlmoxarifado2
        '
        Me.mskcdAlmoxarifado2.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado2.Caption = "Código do Almoxarifado:"
        Me.mskcdAlmoxarifado2.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado2.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado2.HelpButton = True
        Me.mskcdAlmoxarifado2.KeyPreview = True
        Me.mskcdAlmoxarifado2.Location = New System.Drawing.Point(14, 38)
        Me.mskcdAlmoxarifado2.Mask = "####"
        Me.mskcdAlmoxarifado2.Name = "mskcdAlmoxarifado2"
        Me.mskcdAlmoxarifado2.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskcdAlmoxarifado2.Size = New System.Drawing.Size(182, 20)
        Me.mskcdAlmoxarifado2.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Código do Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(38, 85)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskcdMaterial.Size = New System.Drawing.Size(171, 20)
        Me.mskcdMaterial.TabIndex = 3
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(62, 62)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.suAutomatic
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(160, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'mskUnidadeGestora2
        '
        Me.mskUnidadeGestora2.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora2.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora2.ConsiderNullAsZero = False
        Me.mskUnidadeGestora2.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora2.DescriptionLength = 25
        Me.mskUnidadeGestora2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora2.HelpButton = True
        Me.mskUnidadeGestora2.KeyPreview = True
        Me.mskUnidadeGestora2.Location = New System.Drawing.Point(46, 14)
        Me.mskUnidadeGestora2.Mask = "0000"
        Me.mskUnidadeGestora2.Name = "mskUnidadeGestora2"
        Me.mskUnidadeGestora2.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora2.TabIndex = 0
        '
        'lbldsAlmoxarifado2
        '
        Me.lbldsAlmoxarifado2.BackColor = System.Drawing.Color.Blue
        Me.lbldsAlmoxarifado2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado2.Location = New System.Drawing.Point(201, 42)
        Me.lbldsAlmoxarifado2.Name = "lbldsAlmoxarifado2"
        Me.lbldsAlmoxarifado2.Size = New System.Drawing.Size(300, 13)
        Me.lbldsAlmoxarifado2.TabIndex = 17
        Me.lbldsAlmoxarifado2.Text = "Zero - Todos"
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(212, 88)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(289, 13)
        Me.lbldaMaterial.TabIndex = 18
        Me.lbldaMaterial.Text = "Zero - Todos"
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.Blue
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(224, 62)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(277, 13)
        Me.lbldsClassificacao.TabIndex = 19
        Me.lbldsClassificacao.Text = "Zero - Todas"
        '
        'lblChamada
        '
        Me.lblChamada.BackColor = System.Drawing.Color.Blue
        Me.lblChamada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChamada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblChamada.Location = New System.Drawing.Point(164, 407)
        Me.lblChamada.Name = "lblChamada"
        Me.lblChamada.Size = New System.Drawing.Size(77, 17)
        Me.lblChamada.TabIndex = 21
        Me.lblChamada.Text = """ """
        '
        'frmRelatorioMaterialEtiqueta
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(543, 353)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fraNotaFiscal)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.fraGrid)
        Me.Controls.Add(Me.mskColunaInicio)
        Me.Controls.Add(Me.mskLinhaInicio)
        Me.Controls.Add(Me.fraCadastro)
        Me.Controls.Add(Me.lblChamada)
        Me.HelpContextID = 403040000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(234, 87)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioMaterialEtiqueta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Etiqueta"
        Me.fraNotaFiscal.ResumeLayout(False)
        CType(Me.mskNrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraGrid.ResumeLayout(False)
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskColunaInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLinhaInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCadastro.ResumeLayout(False)
        CType(Me.mskQtdEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents fraNotaFiscal As SUControls.SUFrame
    Public WithEvents mskNrSerie As SUControls.SUMask
    Public WithEvents mskNrNota As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame2 As SUControls.SUFrame
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents optCodigo As SUControls.SUOptionButton
    Public WithEvents optDescricao As SUControls.SUOptionButton
    Public WithEvents fraGrid As SUControls.SUFrame
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C01V01 As SUControls.SUGridVListItem
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C02V01 As SUControls.SUGridVListItem
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C03V01 As SUControls.SUGridVListItem
    Public trgMaterial_L01C03V02 As SUControls.SUGridVListItem
    Public trgMaterial_L01C03V03 As SUControls.SUGridVListItem
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskColunaInicio As SUControls.SUMask
    Public WithEvents mskLinhaInicio As SUControls.SUMask
    Public WithEvents fraCadastro As SUControls.SUFrame
    Public WithEvents mskQtdEtiqueta As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado2 As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskUnidadeGestora2 As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado2 As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lblChamada As SUControls.SULabel
#End Region
End Class
