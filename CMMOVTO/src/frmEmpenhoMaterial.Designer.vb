<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmpenhoMaterial
    Inherits SUControls.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.trgEmpenhosMaterial = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.trgEmpenhosMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trgEmpenhosMaterial
        '
        Me.trgEmpenhosMaterial.AutoRedraw = True
        Me.trgEmpenhosMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trgEmpenhosMaterial.Editable = True
        Me.trgEmpenhosMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgEmpenhosMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgEmpenhosMaterial.HelpContextID = 203010025
        Me.trgEmpenhosMaterial.InsertEmptyRowOnEnter = True
        Me.trgEmpenhosMaterial.KeyPreview = True
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.AliEsquerda
        SuGridColumn1.Length = 0
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.ScrollNone
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.AliEsquerda
        SuGridColumn2.Header = "Descrição do Material"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.AliEsquerda
        SuGridColumn2.Length = 0
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.ScrollNone
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 62
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.AliDireita
        SuGridColumn3.DataType = SUControls.SUGridColumnDataType.Numerica
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Quantidade"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.AliEsquerda
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.ScrollNone
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.AliEsquerda
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Empenho"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.AliEsquerda
        SuGridColumn4.HelpButton = True
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.ScrollNone
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgEmpenhosMaterial.Layouts.Add(SuGridLayout1)
        Me.trgEmpenhosMaterial.LineInsertType = SUControls.SUGridLineInsertType.geLineInsertAtEnd
        Me.trgEmpenhosMaterial.Location = New System.Drawing.Point(0, 39)
        Me.trgEmpenhosMaterial.Name = "trgEmpenhosMaterial"
        Me.trgEmpenhosMaterial.RemoveEmptyRowOnExit = True
        Me.trgEmpenhosMaterial.Size = New System.Drawing.Size(669, 196)
        Me.trgEmpenhosMaterial.TabIndex = 44
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton3.AccessKey = "G"
        SuButtonBarButton3.[Default] = True
        SuButtonBarButton3.Enabled = False
        SuButtonBarButton3.Text = "Grava"
        SUButtonBarButton4.AccessKey = "L"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.[Default] = True
        SUButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(669, 39)
        Me.sbbButtonBar.TabIndex = 45
        '
        'frmEmpenhoMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(669, 235)
        Me.Controls.Add(Me.trgEmpenhosMaterial)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.MaxButton = False
        Me.Name = "frmEmpenhoMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Empenhos por Material"
        CType(Me.trgEmpenhosMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents trgEmpenhosMaterial As SUControls.SUGrid
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
End Class
