' Stands in for SUControls.SUCommandButton / ISUCommandButton, SUFocuslessButton and
' SUFocusButton: push buttons with the VB6 Style/Picture properties and VB6 KeyDown.
Namespace Global.SUControls
    Public Interface ISUCommandButton
        Inherits ISUControl
    End Interface

    Public Class SUCommandButton
        Inherits VBLibrary.VB6CommandButton
        Implements ISUCommandButton

        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Public Property HelpContextID() As Integer
        ' VB6 Style: 0 standard, 1 graphical.
        Public Property Style() As Integer
        Public Property MaskColor() As Color
        Public Property UseMaskColor() As Boolean

        Public Property Picture() As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        Public Property Caption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim k As Short = CShort(e.KeyCode), s As Short = SUVB6.ShiftMask(e.Modifiers)
            RaiseEvent KeyDown(k, s)
            If k = 0 Then e.Handled = True
        End Sub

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

    ' A button that does not take the focus when clicked.
    Public Class SUFocuslessButton
        Inherits SUCommandButton

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
        End Sub
    End Class

    Public Class SUFocusButton
        Inherits SUCommandButton
    End Class
End Namespace
