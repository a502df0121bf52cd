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

        ' A value shown through a mask: numbers and dates by the mask (VB Format, with dd/mm/yyyy
        ' style date masks), anything else as text.
        Friend Function FormatMask(ByVal v As Object, ByVal mask As String) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If String.IsNullOrEmpty(mask) OrElse TypeOf v Is String Then Return CStr(v)
            If TypeOf v Is Date Then
                Return Format(v, mask.Replace("D", "d").Replace("Y", "y").Replace("m", "M"))
            End If
            If IsNumeric(v) AndAlso mask.Trim("#0,. ".ToCharArray()) = "" Then Return Format(v, mask)
            Return CStr(v)
        End Function
    End Module
End Namespace
