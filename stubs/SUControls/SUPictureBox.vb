' Stands in for SUControls.SUPictureBox / ISUPictureBox: a VB6 PictureBox used as a container of
' controls or to show a Picture, with the VB6 properties and events the screens use.
Namespace Global.SUControls
    Public Interface ISUPictureBox
        Property Enabled() As Boolean
        Property Visible() As Boolean
        Property Picture() As Image
    End Interface

    Public Class SUPictureBox
        Inherits VBLibrary.VB6PictureBox
        Implements ISUPictureBox

        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Public Shadows Event MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        Public Shadows Event DragDrop(ByRef Source As Control, ByRef x As Single, ByRef Y As Single)

        Public Property HelpContextID() As Integer
        Public Property ScaleMode() As Integer
        Public Property Appearance() As Integer

        Public Property Picture() As Image Implements ISUPictureBox.Picture
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim k As Short = CShort(e.KeyCode), s As Short = SUVB6.ShiftMask(e.Modifiers)
            RaiseEvent KeyDown(k, s)
            If k = 0 Then e.Handled = True
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim b As Short = SUVB6.ButtonMask(e.Button), s As Short = SUVB6.ShiftMask(Control.ModifierKeys)
            Dim x As Single = e.X, y As Single = e.Y
            RaiseEvent MouseMove(b, s, x, y)
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim src As Control = TryCast(e.Data.GetData(GetType(Control)), Control)
            Dim p As Point = PointToClient(New Point(e.X, e.Y))
            Dim x As Single = p.X, y As Single = p.Y
            RaiseEvent DragDrop(src, x, y)
        End Sub

        Private Property ISUPictureBox_Enabled() As Boolean Implements ISUPictureBox.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUPictureBox_Visible() As Boolean Implements ISUPictureBox.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property
    End Class
End Namespace
