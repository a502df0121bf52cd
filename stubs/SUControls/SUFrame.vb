' Stands in for SUControls.SUFrame / ISUFrame: a VB6 Frame (a group box with a Caption).
Namespace Global.SUControls
    Public Interface ISUFrame
        Property Caption() As String
        Property Enabled() As Boolean
        Property Visible() As Boolean
    End Interface

    Public Class SUFrame
        Inherits VBLibrary.VB6Frame
        Implements ISUFrame

        Public Property HelpContextID() As Integer

        Public Property Caption() As String Implements ISUFrame.Caption
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Private Property ISUFrame_Enabled() As Boolean Implements ISUFrame.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUFrame_Visible() As Boolean Implements ISUFrame.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property
    End Class
End Namespace
