' Stands in for SUControls.SUPictureBox / ISUPictureBox: a VB6 PictureBox used as a container of
' controls or to show a Picture, with the VB6 properties and events the screens use.
Namespace Global.SUControls
    Public Interface ISUPictureBox
        Inherits ISUControl
        Property Picture() As Image
    End Interface

    Public Class SUPictureBox
        Inherits VBLibrary.VB6PictureBox
        Implements ISUPictureBox

        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Public Shadows Event MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        Public Shadows Event DragDrop(ByRef Source As Control, ByRef x As Single, ByRef Y As Single)

        Public Property HelpContextID() As Integer
        ''' <summary>
        ''' ScaleMode is only stored here, and MouseMove and DragDrop report x and y in pixels
        ''' whatever its value. A VB6 PictureBox reports them in its ScaleMode units, which are
        ''' twips by default.
        ''' </summary>
        Public Property ScaleMode() As Integer
        Public Property AutoScaleMode() As AutoScaleMode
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

        Public Sub New()
            AllowDrop = True
        End Sub

        Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
            MyBase.OnDragEnter(e)
            If e.Data.GetDataPresent(GetType(Control)) Then e.Effect = DragDropEffects.Move
        End Sub

        Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim src As Control = TryCast(e.Data.GetData(GetType(Control)), Control)
            Dim p As Point = PointToClient(New Point(e.X, e.Y))
            Dim x As Single = p.X, y As Single = p.Y
            RaiseEvent DragDrop(src, x, y)
        End Sub

        ' Quiet while the form is being shown (see SUForm.Quiet).
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If Not SUForm.Quiet(Me) Then MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not SUForm.Quiet(Me) Then MyBase.OnLeave(e)
        End Sub

#Region "ISUControl"
        Private Property ISUControl_Text() As String Implements ISUControl.Text
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Private Property ISUControl_Enabled() As Boolean Implements ISUControl.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUControl_Visible() As Boolean Implements ISUControl.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property ISUControl_Tag() As Object Implements ISUControl.Tag
            Get
                Return Tag
            End Get
            Set(ByVal value As Object)
                Tag = value
            End Set
        End Property

        Private Property ISUControl_Name() As String Implements ISUControl.Name
            Get
                Return Name
            End Get
            Set(ByVal value As String)
                Name = value
            End Set
        End Property
#End Region
    End Class
End Namespace
