<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFabricante
    Inherits SUControls.SUForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFabricante))
        Me.trgFabrMat = New SUControls.SUGrid()
        Me.msknrCNPJ = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdFabricante = New SUControls.SUMask()
        Me.mskdsFabricante = New SUControls.SUMask()
        Me.panOutrosDados = New SUControls.SUPictureBox()
        Me.mskSigla = New SUControls.SUMask()
        Me.msksgUF = New SUControls.SUMask()
        Me.mskCEP = New SUControls.SUMask()
        Me.mskCidade = New SUControls.SUMask()
        Me.mskContato = New SUControls.SUMask()
        Me.msknrTelefone = New SUControls.SUMask()
        Me.mskEndereco = New SUControls.SUMask()
        CType(Me.trgFabrMat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrCNPJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsFabricante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panOutrosDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOutrosDados.SuspendLayout()
        CType(Me.mskSigla, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msksgUF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCEP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskContato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTelefone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskEndereco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trgFabrMat
        '
        Me.trgFabrMat.AutoRedraw = True
        Me.trgFabrMat.Editable = True
        Me.trgFabrMat.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgFabrMat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgFabrMat.Header = "Vinculação de Materiais ao Fabricante"
        Me.trgFabrMat.HelpContextID = 4
        Me.trgFabrMat.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.flexAlignLeftTop
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Tipo"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.flexAlignLeftTop
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 6
        SuGridColumn1.Mask = "######"
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.sbNone
        SuGridVListItem1.Data = "Material"
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "Bem Patrimonial"
        SuGridVListItem2.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VListStyle = 1
        SuGridColumn1.VListType = SUControls.SUGridVListType.ssGridVListTypeList
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.flexAlignCenterTop
        SuGridColumn2.DataType = SUControls.SUGridColumnDataType.slDataTypeLong
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "Material"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.flexAlignCenterTop
        SuGridColumn2.HelpButton = True
        SuGridColumn2.LeaveIfEmpty = True
        SuGridColumn2.Length = 0
        SuGridColumn2.Mask = "######"
        SuGridColumn2.Required = True
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.sbNone
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 10
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.flexAlignLeftTop
        SuGridColumn3.Header = "Descrição"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.flexAlignLeftTop
        SuGridColumn3.Length = 14
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.sbNone
        SuGridColumn3.ToolTipType = SUControls.SUGridToolTipType.sgTtCellText
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 65
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.flexAlignLeftTop
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Código de Barra"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.flexAlignLeftTop
        SuGridColumn4.Length = 14
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.sbNone
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgFabrMat.Layouts.Add(SuGridLayout1)
        Me.trgFabrMat.LineInsertType = SUControls.SUGridLineInsertType.sgInsert
        Me.trgFabrMat.Location = New System.Drawing.Point(4, 242)
        Me.trgFabrMat.Name = "trgFabrMat"
        Me.trgFabrMat.RemoveEmptyRowOnExit = True
        Me.trgFabrMat.Size = New System.Drawing.Size(683, 301)
        Me.trgFabrMat.TabIndex = 4
        '
        'msknrCNPJ
        '
        Me.msknrCNPJ.Alignment = SUControls.SUMaskAlignment.sgAlignCenterTop
        Me.msknrCNPJ.Caption = "CNPJ:"
        Me.msknrCNPJ.ConsiderNullAsZero = False
        Me.msknrCNPJ.DataType = SUControls.SUMaskDataType.sgCampoLong
        Me.msknrCNPJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrCNPJ.HelpContextID = 3
        Me.msknrCNPJ.KeyPreview = True
        Me.msknrCNPJ.Location = New System.Drawing.Point(66, 112)
        Me.msknrCNPJ.Mask = "00.000.###/####-##"
        Me.msknrCNPJ.Name = "msknrCNPJ"
        Me.msknrCNPJ.Size = New System.Drawing.Size(159, 20)
        Me.msknrCNPJ.TabIndex = 2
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
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(692, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'mskcdFabricante
        '
        Me.mskcdFabricante.Alignment = SUControls.SUMaskAlignment.sgAlignCenterTop
        Me.mskcdFabricante.Caption = "Fabricante:"
        Me.mskcdFabricante.ConsiderNullAsZero = False
        Me.mskcdFabricante.DataType = SUControls.SUMaskDataType.sgCampoLong
        Me.mskcdFabricante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFabricante.HelpButton = True
        Me.mskcdFabricante.HelpContextID = 1
        Me.mskcdFabricante.KeyPreview = True
        Me.mskcdFabricante.Location = New System.Drawing.Point(42, 44)
        Me.mskcdFabricante.Mask = "######"
        Me.mskcdFabricante.Name = "mskcdFabricante"
        Me.mskcdFabricante.Scrollbars = SUControls.SUMaskScrollbars.sgVertical
        Me.mskcdFabricante.Size = New System.Drawing.Size(135, 20)
        Me.mskcdFabricante.TabIndex = 0
        '
        'mskdsFabricante
        '
        Me.mskdsFabricante.Caption = "Descrição:"
        Me.mskdsFabricante.ConsiderNullAsZero = False
        Me.mskdsFabricante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsFabricante.HelpContextID = 2
        Me.mskdsFabricante.KeyPreview = True
        Me.mskdsFabricante.Location = New System.Drawing.Point(46, 67)
        Me.mskdsFabricante.MaxLength = 100
        Me.mskdsFabricante.MultiLine = True
        Me.mskdsFabricante.Name = "mskdsFabricante"
        Me.mskdsFabricante.Size = New System.Drawing.Size(640, 37)
        Me.mskdsFabricante.TabIndex = 1
        '
        'panOutrosDados
        '
        Me.panOutrosDados.BackColor = System.Drawing.SystemColors.Control
        Me.panOutrosDados.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.panOutrosDados.Controls.Add(Me.mskSigla)
        Me.panOutrosDados.Controls.Add(Me.msksgUF)
        Me.panOutrosDados.Controls.Add(Me.mskCEP)
        Me.panOutrosDados.Controls.Add(Me.mskCidade)
        Me.panOutrosDados.Controls.Add(Me.mskContato)
        Me.panOutrosDados.Controls.Add(Me.msknrTelefone)
        Me.panOutrosDados.Controls.Add(Me.mskEndereco)
        Me.panOutrosDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panOutrosDados.ForeColor = System.Drawing.SystemColors.Control
        Me.panOutrosDados.Location = New System.Drawing.Point(0, 136)
        Me.panOutrosDados.Name = "panOutrosDados"
        Me.panOutrosDados.Size = New System.Drawing.Size(691, 98)
        Me.panOutrosDados.TabIndex = 3
        '
        'mskSigla
        '
        Me.mskSigla.Caption = "Sigla:"
        Me.mskSigla.ConsiderNullAsZero = False
        Me.mskSigla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSigla.HelpContextID = 75
        Me.mskSigla.KeyPreview = True
        Me.mskSigla.Location = New System.Drawing.Point(70, 27)
        Me.mskSigla.MaxLength = 5
        Me.mskSigla.Name = "mskSigla"
        Me.mskSigla.Size = New System.Drawing.Size(99, 20)
        Me.mskSigla.TabIndex = 1
        '
        'msksgUF
        '
        Me.msksgUF.Caption = "UF:"
        Me.msksgUF.ConsiderNullAsZero = False
        Me.msksgUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksgUF.HelpContextID = 55
        Me.msksgUF.KeyPreview = True
        Me.msksgUF.Location = New System.Drawing.Point(431, 51)
        Me.msksgUF.MaxLength = 2
        Me.msksgUF.Name = "msksgUF"
        Me.msksgUF.Size = New System.Drawing.Size(57, 20)
        Me.msksgUF.StringCase = SUControls.SUMaskStringCase.sgToUpper
        Me.msksgUF.TabIndex = 4
        '
        'mskCEP
        '
        Me.mskCEP.Alignment = SUControls.SUMaskAlignment.sgAlignCenterTop
        Me.mskCEP.Caption = "CEP:"
        Me.mskCEP.ConsiderNullAsZero = False
        Me.mskCEP.DataType = SUControls.SUMaskDataType.sgCampoLong
        Me.mskCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCEP.HelpContextID = 45
        Me.mskCEP.KeyPreview = True
        Me.mskCEP.Location = New System.Drawing.Point(74, 51)
        Me.mskCEP.Mask = "00000-000"
        Me.mskCEP.Name = "mskCEP"
        Me.mskCEP.Scrollbars = SUControls.SUMaskScrollbars.sgVertical
        Me.mskCEP.Size = New System.Drawing.Size(107, 20)
        Me.mskCEP.TabIndex = 2
        '
        'mskCidade
        '
        Me.mskCidade.Caption = "Município:"
        Me.mskCidade.ConsiderNullAsZero = False
        Me.mskCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCidade.HelpContextID = 50
        Me.mskCidade.KeyPreview = True
        Me.mskCidade.Location = New System.Drawing.Point(201, 51)
        Me.mskCidade.MaxLength = 30
        Me.mskCidade.Name = "mskCidade"
        Me.mskCidade.Size = New System.Drawing.Size(201, 20)
        Me.mskCidade.TabIndex = 3
        '
        'mskContato
        '
        Me.mskContato.Caption = "Contato:"
        Me.mskContato.ConsiderNullAsZero = False
        Me.mskContato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskContato.HelpContextID = 40
        Me.mskContato.KeyPreview = True
        Me.mskContato.Location = New System.Drawing.Point(213, 75)
        Me.mskContato.MaxLength = 100
        Me.mskContato.Name = "mskContato"
        Me.mskContato.Size = New System.Drawing.Size(471, 20)
        Me.mskContato.TabIndex = 6
        '
        'msknrTelefone
        '
        Me.msknrTelefone.Caption = "Telefone:"
        Me.msknrTelefone.ConsiderNullAsZero = False
        Me.msknrTelefone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTelefone.HelpContextID = 35
        Me.msknrTelefone.KeyPreview = True
        Me.msknrTelefone.Location = New System.Drawing.Point(50, 75)
        Me.msknrTelefone.MaxLength = 30
        Me.msknrTelefone.Name = "msknrTelefone"
        Me.msknrTelefone.Size = New System.Drawing.Size(131, 20)
        Me.msknrTelefone.TabIndex = 5
        '
        'mskEndereco
        '
        Me.mskEndereco.Caption = "Endereço:"
        Me.mskEndereco.ConsiderNullAsZero = False
        Me.mskEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskEndereco.HelpContextID = 30
        Me.mskEndereco.KeyPreview = True
        Me.mskEndereco.Location = New System.Drawing.Point(46, 3)
        Me.mskEndereco.MaxLength = 60
        Me.mskEndereco.Name = "mskEndereco"
        Me.mskEndereco.Size = New System.Drawing.Size(443, 20)
        Me.mskEndereco.TabIndex = 0
        '
        'frmFabricante
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(692, 552)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgFabrMat)
        Me.Controls.Add(Me.msknrCNPJ)
        Me.Controls.Add(Me.mskcdFabricante)
        Me.Controls.Add(Me.mskdsFabricante)
        Me.Controls.Add(Me.panOutrosDados)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 160000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(156, 284)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmFabricante"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MNESTILO"
        Me.Text = "Fabricante"
        CType(Me.trgFabrMat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrCNPJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsFabricante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panOutrosDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOutrosDados.ResumeLayout(False)
        CType(Me.mskSigla, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msksgUF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCEP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskContato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTelefone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskEndereco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents trgFabrMat As SUControls.SUGrid
    Public trgFabrMat_L01 As SUControls.SUGridLayout
    Public trgFabrMat_L01C01 As SUControls.SUGridColumn
    Public trgFabrMat_L01C01V01 As SUControls.SUGridVListItem
    Public trgFabrMat_L01C01V02 As SUControls.SUGridVListItem
    Public trgFabrMat_L01C02 As SUControls.SUGridColumn
    Public trgFabrMat_L01C03 As SUControls.SUGridColumn
    Public trgFabrMat_L01C04 As SUControls.SUGridColumn
    Public WithEvents msknrCNPJ As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskcdFabricante As SUControls.SUMask
    Public WithEvents mskdsFabricante As SUControls.SUMask
    Public WithEvents panOutrosDados As SUControls.SUPictureBox
    Public WithEvents mskSigla As SUControls.SUMask
    Public WithEvents msksgUF As SUControls.SUMask
    Public WithEvents mskCEP As SUControls.SUMask
    Public WithEvents mskCidade As SUControls.SUMask
    Public WithEvents mskContato As SUControls.SUMask
    Public WithEvents msknrTelefone As SUControls.SUMask
    Public WithEvents mskEndereco As SUControls.SUMask
End Class
