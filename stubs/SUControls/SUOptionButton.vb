' Stands in for SUControls.SUOptionButton / ISUOptionButton: a VB6 OptionButton (radio button)
' with Value; Click is raised when it becomes selected, by the user or by code, as VB6 does.
Namespace Global.SUControls
    Public Interface ISUOptionButton
        Inherits ISUControl
        Event Click As EventHandler
        Property Value() As Boolean
        Property Checked() As Boolean
    End Interface

    Public Class SUOptionButton
        Inherits VBLibrary.VB6OptionButton
        Implements ISUOptionButton

        Public Shadows Event Click As EventHandler Implements ISUOptionButton.Click

        Public Property HelpContextID() As Integer

        Public Property Caption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property Value() As Boolean Implements ISUOptionButton.Value
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            MyBase.OnCheckedChanged(e)
            If Checked AndAlso Not SUForm.Initializing Then RaiseEvent Click(Me, e)
        End Sub

        Private Property ISUOptionButton_Checked() As Boolean Implements ISUOptionButton.Checked
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        ' Quiet while the form is being shown (see SUForm.Quiet).
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If Not SUForm.Quiet(Me) Then MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not SUForm.Quiet(Me) Then MyBase.OnLeave(e)
        End Sub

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
    End Class
End Namespace
