' Written for GARTATOR: CanvasLabelModel is missing from the first commit. It is one label of the
' layout canvas that clrParametroEtiqueta and clrParametroFormulario keep in cnvWParametros when
' the screen runs outside the desktop (positions in pixels; the controllers convert to twips).

Public Class CanvasLabelModel
    Public Property Text As String
    Public Property LabelDescription As String
    Public Property FontSize As Single
    Public Property XPosition As Integer
    Public Property YPosition As Integer
    Public Property RepeatNumber As Integer
    Public Property RepeatedLabelHeight As Double
    Public Property NewItem As Boolean
    Public Property Deleted As Boolean
End Class
