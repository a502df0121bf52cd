' Stands in for SUControls.SUFrame / ISUFrame: a VB6 Frame (a group box with a Caption).
Namespace Global.SUControls
    Public Interface ISUFrame
        Inherits ISUControl
        Property Caption() As String
    End Interface

    Public Class SUFrame
        Inherits VBLibrary.VB6Frame
        Implements ISUFrame, System.ComponentModel.ISupportInitialize

        Public Property HelpContextID() As Integer

        Public Property Caption() As String Implements ISUFrame.Caption
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

#Region "ISUControl"
        Private Property ISUControl_Text() As String Implements ISUControl.Text
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Private Property ISUControl_Enabled() As Boolean Implements ISUControl.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUControl_Visible() As Boolean Implements ISUControl.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property ISUControl_Tag() As Object Implements ISUControl.Tag
            Get
                Return Tag
            End Get
            Set(ByVal value As Object)
                Tag = value
            End Set
        End Property

        Private Property ISUControl_Name() As String Implements ISUControl.Name
            Get
                Return Name
            End Get
            Set(ByVal value As String)
                Name = value
            End Set
        End Property
#End Region

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
