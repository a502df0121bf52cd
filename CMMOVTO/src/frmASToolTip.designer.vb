<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmASToolTip
    Inherits SUControls.SUForm

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
    'VB6 DEBEND VB6Form
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'VB6 DEBEND VB6Form
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'VB6 DEBEND VB6Form
    Public WithEvents WebBrowser As VBLibrary.VB6WebBrowser
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WebBrowser = New VBLibrary.VB6WebBrowser()
        Me.SuspendLayout()
        '
        'WebBrowser
        '
        Me.WebBrowser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.RegisterAsDropTarget = True
        Me.WebBrowser.Silent = False
        Me.WebBrowser.Size = New System.Drawing.Size(656, 560)
        Me.WebBrowser.TabIndex = 0
        '
        'frmASToolTip
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbSizableToolWindow
        Me.ClientSize = New System.Drawing.Size(356, 222)
        Me.Location = New System.Drawing.Point(362, 204)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmASToolTip"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "ToolTip"
        Me.Controls.Add(Me.WebBrowser)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
