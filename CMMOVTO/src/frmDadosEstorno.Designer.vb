<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDadosEstorno
    Inherits SUControls.SUForm


    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton


    'NOTE: The following procedure is required by the Visual Basic Form Designer
    'It can be modified using the Visual Basic Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components) Is Nothing Then
                    components.Dispose()
                End If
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
            Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDadosEstorno))
            Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
            Me.mskdtEstorno = New SUControls.SUMask()
            Me.mskJustificativa = New SUControls.SUMask()
            Me.sbbButtonBar = New SUControls.SUButtonBar()
            CType(Me.mskdtEstorno, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.mskJustificativa, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'mskdtEstorno
            '
            Me.mskdtEstorno.Caption = "Data do Estorno:"
            Me.mskdtEstorno.ConsiderNullAsZero = False
            Me.mskdtEstorno.DataType = SUControls.SUMaskDataType.SUDateMask
            Me.mskdtEstorno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskdtEstorno.HelpContextID = 405100000
            Me.mskdtEstorno.KeyPreview = True
            Me.mskdtEstorno.Location = New System.Drawing.Point(6, 48)
            Me.mskdtEstorno.Mask = "DD/MM/YYYY"
            Me.mskdtEstorno.Name = "mskdtEstorno"
            Me.mskdtEstorno.Scrollbars = SUControls.SUMaskScrollbars.SUAutoNone
            Me.mskdtEstorno.Size = New System.Drawing.Size(173, 20)
            Me.mskdtEstorno.TabIndex = 0
            '
            'mskJustificativa
            '
            Me.mskJustificativa.Caption = "Justificativa:"
            Me.mskJustificativa.ConsiderNullAsZero = False
            Me.mskJustificativa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.mskJustificativa.HelpContextID = 405100000
            Me.mskJustificativa.KeyPreview = True
            Me.mskJustificativa.Location = New System.Drawing.Point(26, 74)
            Me.mskJustificativa.MaxLength = 400
            Me.mskJustificativa.MultiLine = True
            Me.mskJustificativa.Name = "mskJustificativa"
            Me.mskJustificativa.Size = New System.Drawing.Size(453, 108)
            Me.mskJustificativa.TabIndex = 1
            '
            'sbbButtonBar
            '
            Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
            Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
            SuButtonBarButton1.AccessKey = "E"
            SuButtonBarButton1.Enabled = False
            SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
            SuButtonBarButton1.Text = "Estorna"
            SuButtonBarButton2.AccessKey = "L"
            SuButtonBarButton2.CausesValidation = False
            SuButtonBarButton2.Default = True
            SuButtonBarButton2.Text = "Limpa"
            Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
            Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
            Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.sbbButtonBar.Dock = DockStyle.Top
            Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.sbbButtonBar.HelpContextID = 405100000
            Me.sbbButtonBar.KeyPreview = True
            Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
            Me.sbbButtonBar.Name = "sbbButtonBar"
            Me.sbbButtonBar.Size = New System.Drawing.Size(488, 39)
            Me.sbbButtonBar.TabIndex = 2
            '
            'frmDadosEstorno
            '
            Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
            Me.CancelButton = Me.sbbButtonBar
            Me.ClientSize = New System.Drawing.Size(488, 190)
            Me.Controls.Add(Me.sbbButtonBar)
            Me.Controls.Add(Me.mskdtEstorno)
            Me.Controls.Add(Me.mskJustificativa)
            Me.HelpContextID = 405100000
            Me.KeyPreview = True
            Me.Location = New System.Drawing.Point(306, 165)
            Me.MaxButton = False
            Me.MinButton = False
            Me.MinimizeBox = False
            Me.Name = "frmDadosEstorno"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.Text = "Dados do Estorno"
            CType(Me.mskdtEstorno, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.mskJustificativa, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
    Public WithEvents mskdtEstorno As SUControls.SUMask
    Public WithEvents mskJustificativa As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
End Class
