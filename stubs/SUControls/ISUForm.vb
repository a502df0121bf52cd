' Stands in for SUControls.ISUForm: a screen as its controller sees it.
Namespace Global.SUControls
    Public Interface ISUForm
        Inherits ISUControl
        Property HelpContextID() As Integer
        ReadOnly Property ActiveControl6() As Control
        Sub Close()
        Sub Refresh()
    End Interface
End Namespace
