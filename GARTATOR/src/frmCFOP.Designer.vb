<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCFOP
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

    'NOTA: o procedimento abaixo é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCFOP))
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.sbbButtonBar_B01 = New SUControls.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New SUControls.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New SUControls.SUButtonBarButton()
        Me.txtCFOP = New SUControls.SUMask()
        Me.mskcdCFOP = New SUControls.SUMask()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.txtCFOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(491, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = False
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Grava"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "E"
        Me.sbbButtonBar_B02.CausesValidation = True
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = False
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Exclui"
        Me.sbbButtonBar_B02.Visible = True
        '
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = "L"
        Me.sbbButtonBar_B03.CausesValidation = False
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = True
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = True
        '
        'txtCFOP
        '
        Me.txtCFOP.Caption = "Descrição:"
        Me.txtCFOP.ConsiderNullAsZero = False
        Me.txtCFOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCFOP.HelpContextID = 2
        Me.txtCFOP.Location = New System.Drawing.Point(8, 68)
        Me.txtCFOP.MaxLength = 500
        Me.txtCFOP.MultiLine = True
        Me.txtCFOP.Name = "txtCFOP"
        Me.txtCFOP.Size = New System.Drawing.Size(469, 79)
        Me.txtCFOP.TabIndex = 2
        Me.txtCFOP.Text = ""
        '
        'mskcdCFOP
        '
        Me.mskcdCFOP.Alignment = SUControls.SUMaskAlignment.sumaRight
        Me.mskcdCFOP.Caption = "Código:"
        Me.mskcdCFOP.ConsiderNullAsZero = False
        Me.mskcdCFOP.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdCFOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCFOP.HelpButton = True
        Me.mskcdCFOP.HelpContextID = 1
        Me.mskcdCFOP.Location = New System.Drawing.Point(24, 43)
        Me.mskcdCFOP.Mask = "####"
        Me.mskcdCFOP.Name = "mskcdCFOP"
        Me.mskcdCFOP.Scrollbars = SUControls.SUMaskScrollbars.sumsNone
        Me.mskcdCFOP.Size = New System.Drawing.Size(108, 19)
        Me.mskcdCFOP.TabIndex = 1
        Me.mskcdCFOP.Text = ""
        '
        'frmCFOP
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(491, 155)
        Me.HelpContextID = 118000000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(324, 206)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmCFOP"
        Me.StartUpPosition = VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Operação Fiscal"
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.txtCFOP)
        Me.Controls.Add(Me.mskcdCFOP)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.txtCFOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents txtCFOP As SUControls.SUMask
    Public WithEvents mskcdCFOP As SUControls.SUMask
End Class
