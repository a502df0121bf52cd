' Stands in for SUControls.SUShape (a VB6 Shape: a rectangle drawn on its Container, position and
' size in twips, filled with BackColor when BackStyle is 1), SUPanel (a plain panel) and
' SUProgressBar (a progress bar with the VB6 Align).
Namespace Global.SUControls
    Public Class SUShape
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private mContainer As Control

        Public Property BackColor() As Color = SystemColors.Window
        Public Property BackStyle() As Integer
        Public Property BorderColor() As Color = Color.Black
        Public Property Left() As Single
        Public Property Top() As Single
        Public Property Width() As Single
        Public Property Height() As Single
        Public Property Name() As String = ""
        Public Property Name6() As String = ""
        Public Property ParentForm() As Form

        Public Shadows Property Container() As Control
            Get
                Return mContainer
            End Get
            Set(ByVal value As Control)
                If mContainer IsNot Nothing Then RemoveHandler mContainer.Paint, AddressOf PaintShape
                mContainer = value
                If mContainer IsNot Nothing Then AddHandler mContainer.Paint, AddressOf PaintShape
            End Set
        End Property

        Private Sub PaintShape(ByVal sender As Object, ByVal e As PaintEventArgs)
            Dim r As New RectangleF(Left / 15.0F, Top / 15.0F, Width / 15.0F, Height / 15.0F)
            If BackStyle = 1 Then
                Using b As New SolidBrush(BackColor)
                    e.Graphics.FillRectangle(b, r)
                End Using
            End If
            Using p As New Pen(BorderColor)
                e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            End Using
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If mContainer IsNot Nothing Then mContainer.Invalidate()
        End Sub
    End Class

    Public Class SUPanel
        Inherits Panel
    End Class

    Public Class SUProgressBar
        Inherits VBLibrary.VB6ProgressBar

        Private mAlign As Integer

        ' VB6 Align: 1 top, 2 bottom, otherwise none.
        Public Property Align() As Integer
            Get
                Return mAlign
            End Get
            Set(ByVal value As Integer)
                mAlign = value
                Dock = If(value = 1, DockStyle.Top, If(value = 2, DockStyle.Bottom, DockStyle.None))
            End Set
        End Property
    End Class
End Namespace
