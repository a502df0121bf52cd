' Stands in for the SUControls library's internal helpers that turn Windows Forms event data
' into the VB6-style event arguments (KeyCode/Shift, KeyAscii, Button) the forms handle.
Namespace Global.SUControls
    Friend Module SUVB6
        ' VB6 Shift mask: 1 Shift, 2 Ctrl, 4 Alt.
        Friend Function ShiftMask(ByVal m As Keys) As Short
            Dim s As Short = 0
            If (m And Keys.Shift) = Keys.Shift Then s = s Or 1S
            If (m And Keys.Control) = Keys.Control Then s = s Or 2S
            If (m And Keys.Alt) = Keys.Alt Then s = s Or 4S
            Return s
        End Function

        ' VB6 mouse button mask: 1 left, 2 right, 4 middle.
        Friend Function ButtonMask(ByVal b As MouseButtons) As Short
            Dim s As Short = 0
            If (b And MouseButtons.Left) = MouseButtons.Left Then s = s Or 1S
            If (b And MouseButtons.Right) = MouseButtons.Right Then s = s Or 2S
            If (b And MouseButtons.Middle) = MouseButtons.Middle Then s = s Or 4S
            Return s
        End Function
    End Module
End Namespace
