' Stands in for VBLibrary's VB6 control bases (VB6Menu, VB6UserControl, VB6Frame, VB6CheckBox,
' VB6OptionButton, VB6CommandButton, VB6Node, VB6ProgressBar): Windows Forms controls carrying the VB6 members
' the converted code reaches through these types. The SUControls controls derive from them.
Namespace Global.VBLibrary

    ''' <summary>A VB6 menu entry: a menu item whose Caption is its Text.</summary>
    Public Class VB6Menu
        Inherits ToolStripMenuItem

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

    ''' <summary>A VB6 UserControl: KeyPreview, HelpContextID and Align (docking to the form's edge).</summary>
    Public Class VB6UserControl
        Inherits UserControl

        Public Property KeyPreview As Boolean
        Public Property HelpContextID As Integer

        Public Property Align As VBRUN.AlignConstants
            Get
                Select Case Dock
                    Case DockStyle.Top : Return VBRUN.AlignConstants.vbAlignTop
                    Case DockStyle.Bottom : Return VBRUN.AlignConstants.vbAlignBottom
                    Case Else : Return VBRUN.AlignConstants.vbAlignNone
                End Select
            End Get
            Set(ByVal value As VBRUN.AlignConstants)
                Select Case value
                    Case VBRUN.AlignConstants.vbAlignTop : Dock = DockStyle.Top
                    Case VBRUN.AlignConstants.vbAlignBottom : Dock = DockStyle.Bottom
                    Case Else : Dock = DockStyle.None
                End Select
            End Set
        End Property
    End Class

    Public Class VB6Frame
        Inherits GroupBox
    End Class

    Public Class VB6CheckBox
        Inherits CheckBox
    End Class

    Public Class VB6OptionButton
        Inherits RadioButton
    End Class

    Public Class VB6CommandButton
        Inherits Button
    End Class

    Public Class VB6Node
        Inherits TreeNode
    End Class

    ''' <summary>A VB6 ProgressBar: Max is the largest value.</summary>
    Public Class VB6ProgressBar
        Inherits ProgressBar

        Public Property Max As Integer
            Get
                Return Maximum
            End Get
            Set(ByVal value As Integer)
                Maximum = value
            End Set
        End Property
    End Class

End Namespace
