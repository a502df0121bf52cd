<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaMovimentoRequisitante
    Inherits SUControls.SUForm

#Region "Código gerado pelo Windows Form Designer "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        'Chamada necessária ao Windows Form Designer.
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False

    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando-se o Windows Form Designer.
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim trgMovimento_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim trgMovimento_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C03V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
        Dim trgMovimento_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C09 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C10 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C12 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C13 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C14 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C15 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C16 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C17 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C18 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C19 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C20 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C21 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C22 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C23 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C24 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMovimento_L01C25 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaMovimentoRequisitante))
        Me.Frame3D1 = New SUControls.SUFrame
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.lbldsLocal = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.fraPeriodo = New SUControls.SUFrame
        Me.mskdtFim = New SUControls.SUMask
        Me.mskdtInicio = New SUControls.SUMask
        Me.fraVisualizar = New SUControls.SUFrame
        Me.cboAlmoxarifado = New SUControls.SUComboBox
        Me.fraConsulta = New SUControls.SUFrame
        Me.trgMovimento = New SUControls.SUGrid
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPeriodo.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraVisualizar.SuspendLayout()
        Me.fraConsulta.SuspendLayout()
        CType(Me.trgMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdLocalReduzido)
        Me.Frame3D1.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D1.Controls.Add(Me.lbldsLocal)
        Me.Frame3D1.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 83)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(593, 61)
        Me.Frame3D1.TabIndex = 9
        Me.Frame3D1.TabStop = False
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Caption = "Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.dtAlphaNumeric
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 304070001
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(16, 12)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.mskNone
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(156, 20)
        Me.mskcdLocalReduzido.TabIndex = 3
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.dtAlphaNumeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 304070002
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(40, 35)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.mskNone
        Me.mskcdMaterial.Size = New System.Drawing.Size(122, 20)
        Me.mskcdMaterial.TabIndex = 5
        '
        'lbldsLocal
        '
        Me.lbldsLocal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocal.Location = New System.Drawing.Point(176, 16)
        Me.lbldsLocal.Name = "lbldsLocal"
        Me.lbldsLocal.Size = New System.Drawing.Size(413, 13)
        Me.lbldsLocal.TabIndex = 4
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(168, 40)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(421, 13)
        Me.lbldaMaterial.TabIndex = 7
        '
        'fraPeriodo
        '
        Me.fraPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.fraPeriodo.Controls.Add(Me.mskdtFim)
        Me.fraPeriodo.Controls.Add(Me.mskdtInicio)
        Me.fraPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPeriodo.Location = New System.Drawing.Point(4, 39)
        Me.fraPeriodo.Name = "fraPeriodo"
        Me.fraPeriodo.Size = New System.Drawing.Size(289, 41)
        Me.fraPeriodo.TabIndex = 2
        Me.fraPeriodo.TabStop = False
        Me.fraPeriodo.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.dtDate
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 304070005
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(160, 16)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.mskNone
        Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.dtDate
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 304070003
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(28, 16)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.mskNone
        Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicio.TabIndex = 0
        '
        'fraVisualizar
        '
        Me.fraVisualizar.BackColor = System.Drawing.SystemColors.Control
        Me.fraVisualizar.Controls.Add(Me.cboAlmoxarifado)
        Me.fraVisualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraVisualizar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraVisualizar.Location = New System.Drawing.Point(300, 39)
        Me.fraVisualizar.Name = "fraVisualizar"
        Me.fraVisualizar.Size = New System.Drawing.Size(297, 41)
        Me.fraVisualizar.TabIndex = 6
        Me.fraVisualizar.TabStop = False
        Me.fraVisualizar.Text = "Visualizar almoxarifados"
        '
        'cboAlmoxarifado
        '
        Me.cboAlmoxarifado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlmoxarifado.HelpContextID = 304070004
        Me.cboAlmoxarifado.Location = New System.Drawing.Point(12, 16)
        Me.cboAlmoxarifado.Name = "cboAlmoxarifado"
        Me.cboAlmoxarifado.Size = New System.Drawing.Size(273, 21)
        Me.cboAlmoxarifado.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboAlmoxarifado.TabIndex = 2
        '
        'fraConsulta
        '
        Me.fraConsulta.BackColor = System.Drawing.SystemColors.Control
        Me.fraConsulta.Controls.Add(Me.trgMovimento)
        Me.fraConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConsulta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraConsulta.Location = New System.Drawing.Point(4, 143)
        Me.fraConsulta.Name = "fraConsulta"
        Me.fraConsulta.Size = New System.Drawing.Size(593, 173)
        Me.fraConsulta.TabIndex = 10
        Me.fraConsulta.TabStop = False
        '
        'trgMovimento
        '
        Me.trgMovimento.AutoRedraw = True
        Me.trgMovimento.DataMode = SUControls.SUGridDataMode.NoData
        Me.trgMovimento.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMovimento.KeyPreview = True
        trgMovimento_L01C01.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C01.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C01.Field = "dtMovimento"
        trgMovimento_L01C01.Header = "Data"
        trgMovimento_L01C01.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C01.Length = 0
        trgMovimento_L01C01.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C01.VListStyle = 0
        trgMovimento_L01C01.Width = 12
        trgMovimento_L01C01.ZeroIsValid = False
        trgMovimento_L01C02.Alignment = SUControls.SUGridAlignment.Center
        trgMovimento_L01C02.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C02.Field = "cdOperacao"
        trgMovimento_L01C02.HeaderAlign = SUControls.SUGridAlignment.Center
        trgMovimento_L01C02.Length = 0
        trgMovimento_L01C02.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C02.Visible = False
        trgMovimento_L01C02.VListStyle = 0
        trgMovimento_L01C02.Width = 0
        trgMovimento_L01C02.ZeroIsValid = False
        trgMovimento_L01C03.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C03.DataType = SUControls.SUGridColumnDataType.cgNumeric
        trgMovimento_L01C03.FetchAttributes = True
        trgMovimento_L01C03.Header = "Operação"
        trgMovimento_L01C03.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C03.Length = 0
        trgMovimento_L01C03.Mask = "#########.00"
        trgMovimento_L01C03.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C03V01.Data = "N 9,2"
        trgMovimento_L01C03V01.Text = "N 9,2"
        trgMovimento_L01C03.VList.Add(trgMovimento_L01C03V01)
        trgMovimento_L01C03.VListDefault = 1
        trgMovimento_L01C03.VListStyle = 0
        trgMovimento_L01C03.Width = 29
        trgMovimento_L01C03.ZeroIsValid = False
        trgMovimento_L01C04.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C04.Header = "Nº Documento"
        trgMovimento_L01C04.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C04.Length = 0
        trgMovimento_L01C04.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C04.VListStyle = 0
        trgMovimento_L01C04.ZeroIsValid = False
        trgMovimento_L01C05.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C05.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C05.Field = "cdOrgaoReduzido"
        trgMovimento_L01C05.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C05.Length = 0
        trgMovimento_L01C05.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C05.Visible = False
        trgMovimento_L01C05.VListStyle = 0
        trgMovimento_L01C05.Width = 0
        trgMovimento_L01C05.ZeroIsValid = False
        trgMovimento_L01C06.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C06.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C06.Field = "cdFornecedor"
        trgMovimento_L01C06.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C06.Length = 0
        trgMovimento_L01C06.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C06.Visible = False
        trgMovimento_L01C06.VListStyle = 0
        trgMovimento_L01C06.Width = 0
        trgMovimento_L01C06.ZeroIsValid = False
        trgMovimento_L01C07.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C07.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C07.Field = "cdAlmoxarifadoDestino"
        trgMovimento_L01C07.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C07.Length = 0
        trgMovimento_L01C07.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C07.Visible = False
        trgMovimento_L01C07.VListStyle = 0
        trgMovimento_L01C07.Width = 0
        trgMovimento_L01C07.ZeroIsValid = False
        trgMovimento_L01C08.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C08.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C08.Field = "cdAlmoxarifadoOrigem"
        trgMovimento_L01C08.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C08.Length = 0
        trgMovimento_L01C08.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C08.Visible = False
        trgMovimento_L01C08.VListStyle = 0
        trgMovimento_L01C08.Width = 0
        trgMovimento_L01C08.ZeroIsValid = False
        trgMovimento_L01C09.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C09.FetchAttributes = True
        trgMovimento_L01C09.Header = "Requisitante"
        trgMovimento_L01C09.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C09.Length = 0
        trgMovimento_L01C09.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C09.VListStyle = 0
        trgMovimento_L01C09.Width = 38
        trgMovimento_L01C09.ZeroIsValid = False
        trgMovimento_L01C10.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C10.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C10.Field = "cdMaterial"
        trgMovimento_L01C10.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C10.Length = 0
        trgMovimento_L01C10.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C10.Visible = False
        trgMovimento_L01C10.VListStyle = 0
        trgMovimento_L01C10.Width = 0
        trgMovimento_L01C10.ZeroIsValid = False
        trgMovimento_L01C11.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C11.FetchAttributes = True
        trgMovimento_L01C11.Header = "Material"
        trgMovimento_L01C11.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C11.Length = 0
        trgMovimento_L01C11.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C11.VListStyle = 0
        trgMovimento_L01C11.Width = 32
        trgMovimento_L01C11.ZeroIsValid = False
        trgMovimento_L01C12.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C12.FetchAttributes = True
        trgMovimento_L01C12.Header = "Unid."
        trgMovimento_L01C12.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C12.Length = 0
        trgMovimento_L01C12.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C12.VListStyle = 0
        trgMovimento_L01C12.Width = 5
        trgMovimento_L01C12.ZeroIsValid = False
        trgMovimento_L01C13.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C13.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C13.Field = "sldQuantidade"
        trgMovimento_L01C13.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C13.Length = 0
        trgMovimento_L01C13.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C13.Visible = False
        trgMovimento_L01C13.VListStyle = 0
        trgMovimento_L01C13.Width = 0
        trgMovimento_L01C13.ZeroIsValid = False
        trgMovimento_L01C14.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C14.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C14.Field = "qtdeRequisitada"
        trgMovimento_L01C14.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C14.Length = 0
        trgMovimento_L01C14.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C14.Visible = False
        trgMovimento_L01C14.VListStyle = 0
        trgMovimento_L01C14.Width = 0
        trgMovimento_L01C14.ZeroIsValid = False
        trgMovimento_L01C15.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C15.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C15.Field = "qtdeFornecida"
        trgMovimento_L01C15.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C15.Length = 0
        trgMovimento_L01C15.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C15.Visible = False
        trgMovimento_L01C15.VListStyle = 0
        trgMovimento_L01C15.Width = 0
        trgMovimento_L01C15.ZeroIsValid = False
        trgMovimento_L01C16.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C16.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C16.Field = "qtdeDevolvida"
        trgMovimento_L01C16.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C16.Length = 0
        trgMovimento_L01C16.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C16.Visible = False
        trgMovimento_L01C16.VListStyle = 0
        trgMovimento_L01C16.Width = 0
        trgMovimento_L01C16.ZeroIsValid = False
        trgMovimento_L01C17.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C17.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C17.Field = "qtdeComprada"
        trgMovimento_L01C17.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C17.Length = 0
        trgMovimento_L01C17.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C17.Visible = False
        trgMovimento_L01C17.VListStyle = 0
        trgMovimento_L01C17.Width = 0
        trgMovimento_L01C17.ZeroIsValid = False
        trgMovimento_L01C18.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C18.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C18.Field = "qtdeTransferida"
        trgMovimento_L01C18.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C18.Length = 0
        trgMovimento_L01C18.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C18.Visible = False
        trgMovimento_L01C18.VListStyle = 0
        trgMovimento_L01C18.Width = 0
        trgMovimento_L01C18.ZeroIsValid = False
        trgMovimento_L01C19.Alignment = SUControls.SUGridAlignment.Center
        trgMovimento_L01C19.DataType = SUControls.SUGridColumnDataType.cgNumeric
        trgMovimento_L01C19.FetchAttributes = True
        trgMovimento_L01C19.Header = "Quantidade"
        trgMovimento_L01C19.HeaderAlign = SUControls.SUGridAlignment.Center
        trgMovimento_L01C19.Length = 0
        trgMovimento_L01C19.Mask = "#,##0.00"
        trgMovimento_L01C19.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C19.VListStyle = 0
        trgMovimento_L01C19.ZeroIsValid = False
        trgMovimento_L01C20.FetchAttributes = True
        trgMovimento_L01C20.Header = "E/S"
        trgMovimento_L01C20.Length = 0
        trgMovimento_L01C20.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C20.VListStyle = 0
        trgMovimento_L01C20.Width = 4
        trgMovimento_L01C20.ZeroIsValid = False
        trgMovimento_L01C21.Alignment = SUControls.SUGridAlignment.Center
        trgMovimento_L01C21.DataType = SUControls.SUGridColumnDataType.cgNumeric
        trgMovimento_L01C21.FetchAttributes = True
        trgMovimento_L01C21.Header = "Valor"
        trgMovimento_L01C21.HeaderAlign = SUControls.SUGridAlignment.Center
        trgMovimento_L01C21.Length = 0
        trgMovimento_L01C21.Mask = "#,##0.00"
        trgMovimento_L01C21.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C21.VListStyle = 0
        trgMovimento_L01C21.Width = 12
        trgMovimento_L01C21.ZeroIsValid = False
        trgMovimento_L01C22.Alignment = SUControls.SUGridAlignment.Left
        trgMovimento_L01C22.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C22.Field = "vlCustoMedio"
        trgMovimento_L01C22.HeaderAlign = SUControls.SUGridAlignment.Left
        trgMovimento_L01C22.Length = 0
        trgMovimento_L01C22.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C22.Visible = False
        trgMovimento_L01C22.VListStyle = 0
        trgMovimento_L01C22.Width = 0
        trgMovimento_L01C22.ZeroIsValid = False
        trgMovimento_L01C23.Alignment = SUControls.SUGridAlignment.Center
        trgMovimento_L01C23.DataType = SUControls.SUGridColumnDataType.cgNumeric
        trgMovimento_L01C23.FetchAttributes = True
        trgMovimento_L01C23.Header = "Custo Médio"
        trgMovimento_L01C23.HeaderAlign = SUControls.SUGridAlignment.Center
        trgMovimento_L01C23.Length = 0
        trgMovimento_L01C23.Mask = "#,##0.0000"
        trgMovimento_L01C23.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C23.VListStyle = 0
        trgMovimento_L01C23.ZeroIsValid = False
        trgMovimento_L01C24.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C24.Field = "nrDocumento"
        trgMovimento_L01C24.Mask = "&&&&&"
        trgMovimento_L01C24.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C24.Visible = False
        trgMovimento_L01C24.VListStyle = 0
        trgMovimento_L01C24.ZeroIsValid = False
        trgMovimento_L01C25.ColumnType = SUControls.SUGridColumnType.cgString
        trgMovimento_L01C25.Field = "nrRecibo"
        trgMovimento_L01C25.Mask = "&&&&&"
        trgMovimento_L01C25.Scrollbar = SUControls.SUGridScrollBar.Alpha
        trgMovimento_L01C25.Visible = False
        trgMovimento_L01C25.VListStyle = 0
        trgMovimento_L01C25.ZeroIsValid = False
        trgMovimento_L01.Columns.Add(trgMovimento_L01C01)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C02)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C03)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C04)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C05)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C06)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C07)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C08)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C09)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C10)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C11)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C12)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C13)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C14)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C15)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C16)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C17)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C18)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C19)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C20)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C21)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C22)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C23)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C24)
        trgMovimento_L01.Columns.Add(trgMovimento_L01C25)
        Me.trgMovimento.Layouts.Add(trgMovimento_L01)
        Me.trgMovimento.LineInsertType = SUControls.SUGridLineInsertType.End
        Me.trgMovimento.Location = New System.Drawing.Point(4, 8)
        Me.trgMovimento.Name = "trgMovimento"
        Me.trgMovimento.RemoveEmptyRowOnExit = True
        Me.trgMovimento.Size = New System.Drawing.Size(586, 160)
        Me.trgMovimento.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "O"
        sbbButtonBar_B01.[Default] = True
        sbbButtonBar_B01.Text = "Consulta"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.[Default] = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(603, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'frmConsultaMovimentoRequisitante
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(603, 323)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.fraPeriodo)
        Me.Controls.Add(Me.fraVisualizar)
        Me.Controls.Add(Me.fraConsulta)
        Me.HelpContextID = 304070000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(128, 113)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaMovimentoRequisitante"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Movimento por Requisitante"
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPeriodo.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraVisualizar.ResumeLayout(False)
        Me.fraConsulta.ResumeLayout(False)
        CType(Me.trgMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldsLocal As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents fraPeriodo As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents fraVisualizar As SUControls.SUFrame
    Public WithEvents cboAlmoxarifado As SUControls.SUComboBox
    Public WithEvents fraConsulta As SUControls.SUFrame
    Public WithEvents trgMovimento As SUControls.SUGrid
    Public trgMovimento_L01 As SUControls.SUGridLayout
    Public trgMovimento_L01C01 As SUControls.SUGridColumn
    Public trgMovimento_L01C02 As SUControls.SUGridColumn
    Public trgMovimento_L01C03 As SUControls.SUGridColumn
    Public trgMovimento_L01C03V01 As SUControls.SUGridVListItem
    Public trgMovimento_L01C04 As SUControls.SUGridColumn
    Public trgMovimento_L01C05 As SUControls.SUGridColumn
    Public trgMovimento_L01C06 As SUControls.SUGridColumn
    Public trgMovimento_L01C07 As SUControls.SUGridColumn
    Public trgMovimento_L01C08 As SUControls.SUGridColumn
    Public trgMovimento_L01C09 As SUControls.SUGridColumn
    Public trgMovimento_L01C10 As SUControls.SUGridColumn
    Public trgMovimento_L01C11 As SUControls.SUGridColumn
    Public trgMovimento_L01C12 As SUControls.SUGridColumn
    Public trgMovimento_L01C13 As SUControls.SUGridColumn
    Public trgMovimento_L01C14 As SUControls.SUGridColumn
    Public trgMovimento_L01C15 As SUControls.SUGridColumn
    Public trgMovimento_L01C16 As SUControls.SUGridColumn
    Public trgMovimento_L01C17 As SUControls.SUGridColumn
    Public trgMovimento_L01C18 As SUControls.SUGridColumn
    Public trgMovimento_L01C19 As SUControls.SUGridColumn
    Public trgMovimento_L01C20 As SUControls.SUGridColumn
    Public trgMovimento_L01C21 As SUControls.SUGridColumn
    Public trgMovimento_L01C22 As SUControls.SUGridColumn
    Public trgMovimento_L01C23 As SUControls.SUGridColumn
    Public trgMovimento_L01C24 As SUControls.SUGridColumn
    Public trgMovimento_L01C25 As SUControls.SUGridColumn
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
#End Region

End Class
