' Stands in for SUControls.SUCheckBox / ISUCheckBox: a check box with the VB6 Value (0 unchecked,
' 1 checked, 2 grayed) whose Click is raised whenever the value changes, by the user or by code,
' as VB6 does.
Namespace Global.SUControls
    Public Interface ISUCheckBox
        Inherits ISUControl
        Event Click As EventHandler
        Property Value() As Integer
        Property Checked() As Boolean
    End Interface

    Public Class SUCheckBox
        Inherits VBLibrary.VB6CheckBox
        Implements ISUCheckBox

        Public Shadows Event Click As EventHandler Implements ISUCheckBox.Click

        Public Property HelpContextID() As Integer

        Public ReadOnly Property hWnd() As Integer
            Get
                Return Handle.ToInt32()
            End Get
        End Property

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
            If Not SUForm.Initializing Then RaiseEvent Click(Me, e)
        End Sub

        Private Property ISUCheckBox_Checked() As Boolean Implements ISUCheckBox.Checked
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
