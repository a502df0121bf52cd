' Stands in for SUControls.SUTextBox / ISUTextBox: a plain text box.
Namespace Global.SUControls
    Public Interface ISUTextBox
        Property Text() As String
        Property Enabled() As Boolean
        Property Visible() As Boolean
    End Interface

    Public Class SUTextBox
        Inherits TextBox
        Implements ISUTextBox

        Public Property HelpContextID() As Integer

        Private Property ISUTextBox_Text() As String Implements ISUTextBox.Text
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Private Property ISUTextBox_Enabled() As Boolean Implements ISUTextBox.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUTextBox_Visible() As Boolean Implements ISUTextBox.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property
    End Class
End Namespace
