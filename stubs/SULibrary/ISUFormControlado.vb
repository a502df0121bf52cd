' Stands in for SULibrary's form/controller interfaces: a form that hands its controls to a
' controller (an SUControlador) implements ISUFormControlado(Of T).
Namespace Global.SULibrary

    ''' <summary>Form side of the form/controller pair (window handle of the calling window).</summary>
    Public Interface ISUFormControlador
        Property HwndPai As Integer
    End Interface

    ''' <summary>A form whose work is done by the controller T.</summary>
    Public Interface ISUFormControlado(Of T)
        Inherits ISUFormControlador
        ReadOnly Property Controlador As T
        Function CriaAssociaControlador() As T
    End Interface

End Namespace
