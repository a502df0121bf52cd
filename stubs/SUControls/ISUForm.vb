' Stands in for SUControls.ISUForm: a screen as its controller sees it.
Namespace Global.SUControls
    Public Interface ISUForm
        Property Text() As String
        Property Enabled() As Boolean
        Property Visible() As Boolean
        Property Tag() As Object
        Property HelpContextID() As Integer
        Sub Close()
        Sub Hide()
        Sub Refresh()
        Function Focus() As Boolean
    End Interface
End Namespace
