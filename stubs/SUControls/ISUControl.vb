' Stands in for SUControls.ISUControl: what every SUControls control offers through its ISU*
' interface (the controllers reach the controls only through these interfaces).
Namespace Global.SUControls
    Public Interface ISUControl
        Property Text() As String
        Property Enabled() As Boolean
        Property Visible() As Boolean
        Property Tag() As Object
        Property Name() As String
    End Interface
End Namespace
