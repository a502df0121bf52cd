' Stands in for SUControls.SUCheckBox / ISUCheckBox: a check box with the VB6 Value (0 unchecked,
' 1 checked, 2 grayed) whose Click is raised whenever the value changes, by the user or by code,
' as VB6 does.
Namespace Global.SUControls
    Public Interface ISUCheckBox
        Event Click As EventHandler
        Property Value() As Integer
        Property Enabled() As Boolean
        Property Visible() As Boolean
        Property Text() As String
    End Interface

    Public Class SUCheckBox
        Inherits VBLibrary.VB6CheckBox
        Implements ISUCheckBox

        Public Shadows Event Click As EventHandler Implements ISUCheckBox.Click

        Public Property HelpContextID() As Integer

        Public Property Value() As Integer Implements ISUCheckBox.Value
            Get
                Return CInt(CheckState)
            End Get
            Set(ByVal value As Integer)
                CheckState = If(value = 0, CheckState.Unchecked, If(value = 2, CheckState.Indeterminate, CheckState.Checked))
            End Set
        End Property

        Protected Overrides Sub OnCheckStateChanged(ByVal e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseEvent Click(Me, e)
        End Sub

        Private Property ISUCheckBox_Enabled() As Boolean Implements ISUCheckBox.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUCheckBox_Visible() As Boolean Implements ISUCheckBox.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property ISUCheckBox_Text() As String Implements ISUCheckBox.Text
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class
End Namespace
