<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManuValorCompra
    Inherits SUControls.SUForm

    'Form overrides dispose to clean up the component list.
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

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.tabManutencao = New SUControls.SUSSTab()
        Me.tabManutencao_TabPage0 = New System.Windows.Forms.TabPage()
        Me.cmdImporta = New SUControls.SUCommandButton()
        Me.mskImportacao = New SUControls.SUMask()
        Me.mskDescricao = New SUControls.SUMask()
        Me.mskClassificacao = New SUControls.SUMask()
        Me.mskAte = New SUControls.SUMask()
        Me.mskCodigo = New SUControls.SUMask()
        Me.optValorCompra = New SUControls.SUOptionButton()
        Me.optDigManual = New SUControls.SUOptionButton()
        Me.lblClassificacao = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.tabManutencao_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.tabManutencao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabManutencao.SuspendLayout()
        Me.tabManutencao_TabPage0.SuspendLayout()
        CType(Me.mskImportacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDescricao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabManutencao_TabPage1.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabManutencao
        '
        Me.tabManutencao.Controls.Add(Me.tabManutencao_TabPage0)
        Me.tabManutencao.Controls.Add(Me.tabManutencao_TabPage1)
        Me.tabManutencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabManutencao.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabManutencao.Location = New System.Drawing.Point(8, 52)
        Me.tabManutencao.Multiline = True
        Me.tabManutencao.Name = "tabManutencao"
        Me.tabManutencao.SelectedIndex = 0
        Me.tabManutencao.ShowToolTips = True
        Me.tabManutencao.Size = New System.Drawing.Size(625, 393)
        Me.tabManutencao.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabManutencao.Tab = 0
        Me.tabManutencao.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabManutencao.TabIndex = 1
        Me.tabManutencao.TabMaxWidth = 0.0!
        '
        'tabManutencao_TabPage0
        '
        Me.tabManutencao_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabManutencao_TabPage0.Controls.Add(Me.cmdImporta)
        Me.tabManutencao_TabPage0.Controls.Add(Me.mskImportacao)
        Me.tabManutencao_TabPage0.Controls.Add(Me.mskDescricao)
        Me.tabManutencao_TabPage0.Controls.Add(Me.mskClassificacao)
        Me.tabManutencao_TabPage0.Controls.Add(Me.mskAte)
        Me.tabManutencao_TabPage0.Controls.Add(Me.mskCodigo)
        Me.tabManutencao_TabPage0.Controls.Add(Me.optValorCompra)
        Me.tabManutencao_TabPage0.Controls.Add(Me.optDigManual)
        Me.tabManutencao_TabPage0.Controls.Add(Me.lblClassificacao)
        Me.tabManutencao_TabPage0.Controls.Add(Me.Label1)
        Me.tabManutencao_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabManutencao_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabManutencao_TabPage0.Name = "tabManutencao_TabPage0"
        Me.tabManutencao_TabPage0.Size = New System.Drawing.Size(617, 365)
        Me.tabManutencao_TabPage0.TabIndex = 0
        Me.tabManutencao_TabPage0.Text = "Filtros"
        '
        'cmdImporta
        '
        Me.cmdImporta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImporta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImporta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImporta.HelpContextID = 8
        Me.cmdImporta.Location = New System.Drawing.Point(392, 272)
        Me.cmdImporta.Name = "cmdImporta"
        Me.cmdImporta.Size = New System.Drawing.Size(197, 25)
        Me.cmdImporta.TabIndex = 9
        Me.cmdImporta.Text = "C&arrega Informações Manuais"
        Me.cmdImporta.UseVisualStyleBackColor = False
        '
        'mskImportacao
        '
        Me.mskImportacao.Caption = "Arquivo de Importação:"
        Me.mskImportacao.ConsiderNullAsZero = False
        Me.mskImportacao.Enabled = False
        Me.mskImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskImportacao.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.mskImportacao.HelpButton = True
        Me.mskImportacao.HelpContextID = 7
        Me.mskImportacao.KeyPreview = True
        Me.mskImportacao.Location = New System.Drawing.Point(28, 232)
        Me.mskImportacao.MaxLength = 32767
        Me.mskImportacao.Name = "mskImportacao"
        Me.mskImportacao.Size = New System.Drawing.Size(565, 20)
        Me.mskImportacao.TabIndex = 8
        '
        'mskDescricao
        '
        Me.mskDescricao.Caption = "Descrição:"
        Me.mskDescricao.ConsiderNullAsZero = False
        Me.mskDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDescricao.HelpContextID = 6
        Me.mskDescricao.KeyPreview = True
        Me.mskDescricao.Location = New System.Drawing.Point(88, 168)
        Me.mskDescricao.MaxLength = 32767
        Me.mskDescricao.Name = "mskDescricao"
        Me.mskDescricao.Size = New System.Drawing.Size(485, 21)
        Me.mskDescricao.TabIndex = 7
        '
        'mskClassificacao
        '
        Me.mskClassificacao.Alignment = SUControls.SUMaskAlignment.MaskRight
        Me.mskClassificacao.Caption = "Classificação:"
        Me.mskClassificacao.ConsiderNullAsZero = False
        Me.mskClassificacao.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskClassificacao.HelpButton = True
        Me.mskClassificacao.HelpContextID = 5
        Me.mskClassificacao.KeyPreview = True
        Me.mskClassificacao.Location = New System.Drawing.Point(72, 128)
        Me.mskClassificacao.Mask = "######"
        Me.mskClassificacao.Name = "mskClassificacao"
        Me.mskClassificacao.Size = New System.Drawing.Size(181, 21)
        Me.mskClassificacao.TabIndex = 6
        '
        'mskAte
        '
        Me.mskAte.Alignment = SUControls.SUMaskAlignment.MaskRight
        Me.mskAte.Caption = "até:"
        Me.mskAte.ConsiderNullAsZero = False
        Me.mskAte.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskAte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAte.HelpButton = True
        Me.mskAte.HelpContextID = 4
        Me.mskAte.KeyPreview = True
        Me.mskAte.Location = New System.Drawing.Point(268, 88)
        Me.mskAte.Mask = "######"
        Me.mskAte.Name = "mskAte"
        Me.mskAte.Size = New System.Drawing.Size(137, 23)
        Me.mskAte.TabIndex = 5
        '
        'mskCodigo
        '
        Me.mskCodigo.Alignment = SUControls.SUMaskAlignment.MaskRight
        Me.mskCodigo.Caption = "Material:"
        Me.mskCodigo.ConsiderNullAsZero = False
        Me.mskCodigo.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCodigo.HelpButton = True
        Me.mskCodigo.HelpContextID = 3
        Me.mskCodigo.KeyPreview = True
        Me.mskCodigo.Location = New System.Drawing.Point(100, 88)
        Me.mskCodigo.Mask = "######"
        Me.mskCodigo.Name = "mskCodigo"
        Me.mskCodigo.Size = New System.Drawing.Size(153, 21)
        Me.mskCodigo.TabIndex = 4
        '
        'optValorCompra
        '
        Me.optValorCompra.BackColor = System.Drawing.SystemColors.Control
        Me.optValorCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optValorCompra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optValorCompra.HelpContextID = 2
        Me.optValorCompra.Location = New System.Drawing.Point(356, 48)
        Me.optValorCompra.Name = "optValorCompra"
        Me.optValorCompra.Size = New System.Drawing.Size(219, 18)
        Me.optValorCompra.TabIndex = 3
        Me.optValorCompra.TabStop = True
        Me.optValorCompra.Text = "&Importação de Valor de Compra"
        Me.optValorCompra.UseVisualStyleBackColor = False
        '
        'optDigManual
        '
        Me.optDigManual.BackColor = System.Drawing.SystemColors.Control
        Me.optDigManual.Checked = True
        Me.optDigManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDigManual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDigManual.HelpContextID = 1
        Me.optDigManual.Location = New System.Drawing.Point(128, 48)
        Me.optDigManual.Name = "optDigManual"
        Me.optDigManual.Size = New System.Drawing.Size(139, 18)
        Me.optDigManual.TabIndex = 2
        Me.optDigManual.TabStop = True
        Me.optDigManual.Text = "&Digitação Manual"
        Me.optDigManual.UseVisualStyleBackColor = False
        '
        'lblClassificacao
        '
        Me.lblClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClassificacao.Location = New System.Drawing.Point(260, 132)
        Me.lblClassificacao.Name = "lblClassificacao"
        Me.lblClassificacao.Size = New System.Drawing.Size(353, 17)
        Me.lblClassificacao.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(76, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(461, 33)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Observação: Para que as informações carregadas do arquivo sejam gravadas no siste" & _
    "ma, após o                       carregamento, o usuário deverá efetuar a gravaçã" & _
    "o da função."
        '
        'tabManutencao_TabPage1
        '
        Me.tabManutencao_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabManutencao_TabPage1.Controls.Add(Me.trgMaterial)
        Me.tabManutencao_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabManutencao_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabManutencao_TabPage1.Name = "tabManutencao_TabPage1"
        Me.tabManutencao_TabPage1.Size = New System.Drawing.Size(617, 365)
        Me.tabManutencao_TabPage1.TabIndex = 1
        Me.tabManutencao_TabPage1.Text = "Materiais"
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.Editable = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.HelpContextID = 9
        Me.trgMaterial.HorzScrollBar = SUControls.SUGridScrollBar.No
        Me.trgMaterial.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.RightTop
        SUGridColumn1.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn1.Header = "Código"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.RightTop
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.No
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 8
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.LeftTop
        SUGridColumn2.Header = "Descrição do Material"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.LeftTop
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.No
        SUGridColumn2.ToolTipType = SUControls.SUGridToolTipType.eCodeToolTip
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 57
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.DataType = SUControls.SUGridColumnDataType.eDate_MY4
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Dt Última Compra"
        SUGridColumn3.Length = 10
        SUGridColumn3.Mask = "DD/MM/YYYY"
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.No
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn4.Editable = True
        SUGridColumn4.Header = "Valor de Compra"
        SUGridColumn4.Length = 11
        SUGridColumn4.Mask = "###,##0.0000"
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.No
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        Me.trgMaterial.Layouts.Add(SUGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.AfterFocusLine
        Me.trgMaterial.Location = New System.Drawing.Point(12, 20)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.Size = New System.Drawing.Size(601, 322)
        Me.trgMaterial.TabIndex = 11
        Me.trgMaterial.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(642, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmManuValorCompra
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(642, 452)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabManutencao)
        Me.HelpContextID = 205010000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(79, 284)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmManuValorCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Manutenção do Valor de Compra"
        CType(Me.tabManutencao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabManutencao.ResumeLayout(False)
        Me.tabManutencao_TabPage0.ResumeLayout(False)
        CType(Me.mskImportacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDescricao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabManutencao_TabPage1.ResumeLayout(False)
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents tabManutencao As SUControls.SUSSTab
    Public WithEvents tabManutencao_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmdImporta As SUControls.SUCommandButton
    Public WithEvents mskImportacao As SUControls.SUMask
    Public WithEvents mskDescricao As SUControls.SUMask
    Public WithEvents mskClassificacao As SUControls.SUMask
    Public WithEvents mskAte As SUControls.SUMask
    Public WithEvents mskCodigo As SUControls.SUMask
    Public WithEvents optValorCompra As SUControls.SUOptionButton
    Public WithEvents optDigManual As SUControls.SUOptionButton
    Public WithEvents lblClassificacao As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents tabManutencao_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
