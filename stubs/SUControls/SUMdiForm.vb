' Stands in for SUControls.SUMdiForm: the MDI parent of each program (menu, button bar and
' status bar around the area where the screens open as MDI children).
Namespace Global.SUControls
    Public Class SUMdiForm
        Inherits SUForm

        Public Sub New()
            MyBase.New()
            IsMdiContainer = True
        End Sub
    End Class
End Namespace
