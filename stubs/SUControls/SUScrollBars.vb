' Stands in for SUControls.SUHScrollBar / SUVScrollBar: VB6 scroll bars (Min, Max, Value and the
' Change event raised when the value changes). Max is the largest value the bar reaches.
Namespace Global.SUControls
    Public Class SUHScrollBar
        Inherits HScrollBar

        Public Event Change As EventHandler
        Public Property HelpContextID() As Integer

        Public Property Min() As Integer
            Get
                Return Minimum
            End Get
            Set(ByVal value As Integer)
                Minimum = value
            End Set
        End Property

        Public Property Max() As Integer
            Get
                Return Maximum - LargeChange + 1
            End Get
            Set(ByVal value As Integer)
                Maximum = value + LargeChange - 1
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            MyBase.OnValueChanged(e)
            If Not SUForm.Initializing Then RaiseEvent Change(Me, e)
        End Sub
    End Class

    Public Class SUVScrollBar
        Inherits VScrollBar

        Public Event Change As EventHandler
        Public Property HelpContextID() As Integer

        Public Property Min() As Integer
            Get
                Return Minimum
            End Get
            Set(ByVal value As Integer)
                Minimum = value
            End Set
        End Property

        Public Property Max() As Integer
            Get
                Return Maximum - LargeChange + 1
            End Get
            Set(ByVal value As Integer)
                Maximum = value + LargeChange - 1
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            MyBase.OnValueChanged(e)
            If Not SUForm.Initializing Then RaiseEvent Change(Me, e)
        End Sub
    End Class
End Namespace
