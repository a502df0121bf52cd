<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComissaoInventario
    Inherits SUControls.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskNrPortaria = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.mskDtPublicacao = New SUControls.SUMask()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.tgrIntegranteComissao = New SUControls.SUGrid()
        Me.mskNomeComissao = New SUControls.SUMask()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrPortaria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtPublicacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tgrIntegranteComissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNomeComissao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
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
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(681, 39)
        Me.sbbButtonBar.TabIndex = 23
        '
        'mskNrPortaria
        '
        Me.mskNrPortaria.Alignment = SUControls.SUMaskAlignment.LeftCenter
        Me.mskNrPortaria.Caption = "Número da Portaria:"
        Me.mskNrPortaria.ConsiderNullAsZero = False
        Me.mskNrPortaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrPortaria.HelpButton = True
        Me.mskNrPortaria.KeyPreview = True
        Me.mskNrPortaria.Location = New System.Drawing.Point(26, 45)
        Me.mskNrPortaria.MaxLength = 15
        Me.mskNrPortaria.Name = "mskNrPortaria"
        Me.mskNrPortaria.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskNrPortaria.Size = New System.Drawing.Size(216, 20)
        Me.mskNrPortaria.TabIndex = 1
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "Início da Vigência:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date_
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 304050004
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(272, 76)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskdtInicio.Size = New System.Drawing.Size(177, 20)
        Me.mskdtInicio.TabIndex = 4
        '
        'mskDtPublicacao
        '
        Me.mskDtPublicacao.Caption = "Data de Publicação:"
        Me.mskDtPublicacao.ConsiderNullAsZero = False
        Me.mskDtPublicacao.DataType = SUControls.SUMaskDataType.Date_
        Me.mskDtPublicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtPublicacao.HelpContextID = 304050003
        Me.mskDtPublicacao.KeyPreview = True
        Me.mskDtPublicacao.Location = New System.Drawing.Point(22, 76)
        Me.mskDtPublicacao.Mask = "DD/MM/YYYY"
        Me.mskDtPublicacao.Name = "mskDtPublicacao"
        Me.mskDtPublicacao.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskDtPublicacao.Size = New System.Drawing.Size(185, 20)
        Me.mskDtPublicacao.TabIndex = 3
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Final da Vigência:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Date_
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 304050004
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(500, 76)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskdtFinal.Size = New System.Drawing.Size(169, 20)
        Me.mskdtFinal.TabIndex = 5
        '
        'tgrIntegranteComissao
        '
        Me.tgrIntegranteComissao.AutoRedraw = True
        Me.tgrIntegranteComissao.Editable = True
        Me.tgrIntegranteComissao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrIntegranteComissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrIntegranteComissao.Header = "Integrantes"
        Me.tgrIntegranteComissao.InsertEmptyRowOnEnter = True
        Me.tgrIntegranteComissao.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.taCenterJustify
        SUGridColumn1.DataType = SUControls.SUGridColumnDataType.SU_INTEGER
        SUGridColumn1.Editable = True
        SUGridColumn1.Header = "Código do Integrante"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.taLeftJustify
        SUGridColumn1.HelpButton = True
        SUGridColumn1.LeaveIfEmpty = True
        SUGridColumn1.LeaveIfZero = True
        SUGridColumn1.Length = 0
        SUGridColumn1.Mask = "#######"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.Vertical
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 19
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.taLeftJustify
        SUGridColumn2.Header = "Nome do Integrante"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.taLeftJustify
        SUGridColumn2.Length = 20
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.Vertical
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 30
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.taCenterJustify
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Cargo"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.taLeftJustify
        SUGridColumn3.HelpButton = True
        SUGridColumn3.LeaveIfEmpty = True
        SUGridColumn3.LeaveIfZero = True
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.Vertical
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.taLeftJustify
        SUGridColumn4.Header = "Descrição"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.taLeftJustify
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.Vertical
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 25
        SUGridColumn4.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        Me.tgrIntegranteComissao.Layouts.Add(SUGridLayout1)
        Me.tgrIntegranteComissao.LineInsertType = SUControls.SUGridLineInsertType.stBehavior
        Me.tgrIntegranteComissao.Location = New System.Drawing.Point(22, 110)
        Me.tgrIntegranteComissao.Name = "tgrIntegranteComissao"
        Me.tgrIntegranteComissao.RemoveEmptyRowOnExit = True
        Me.tgrIntegranteComissao.Size = New System.Drawing.Size(647, 211)
        Me.tgrIntegranteComissao.TabIndex = 6
        '
        'mskNomeComissao
        '
        Me.mskNomeComissao.ConsiderNullAsZero = False
        Me.mskNomeComissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNomeComissao.KeyPreview = True
        Me.mskNomeComissao.Location = New System.Drawing.Point(248, 45)
        Me.mskNomeComissao.MaxLength = 50
        Me.mskNomeComissao.Name = "mskNomeComissao"
        Me.mskNomeComissao.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskNomeComissao.Size = New System.Drawing.Size(421, 20)
        Me.mskNomeComissao.TabIndex = 2
        '
        'frmComissaoInventario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(681, 330)
        Me.Controls.Add(Me.mskNomeComissao)
        Me.Controls.Add(Me.tgrIntegranteComissao)
        Me.Controls.Add(Me.mskdtFinal)
        Me.Controls.Add(Me.mskdtInicio)
        Me.Controls.Add(Me.mskDtPublicacao)
        Me.Controls.Add(Me.mskNrPortaria)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.HelpContextID = 994000008
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmComissaoInventario"
        Me.Text = "Comissão de Inventário"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrPortaria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtPublicacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tgrIntegranteComissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNomeComissao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents mskNrPortaria As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents mskDtPublicacao As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents tgrIntegranteComissao As SUControls.SUGrid
    Public WithEvents mskNomeComissao As SUControls.SUMask
End Class
