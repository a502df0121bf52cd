' Stands in for SUControls.SUTimer (VB6 Timer: the Timer event each Interval), SUImageList (a
' VB6 ImageList holding a Windows Forms ImageList) and SULine (a VB6 Line drawn on its Container,
' coordinates in twips).
Namespace Global.SUControls
    Public Class SUTimer
        Inherits Timer

        Public Event Timer As EventHandler
        Public Property Name6() As String = ""
        Public Property ParentForm() As Form

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub OnTick(ByVal e As EventArgs)
            MyBase.OnTick(e)
            RaiseEvent Timer(Me, e)
        End Sub
    End Class

    Public Class SUImageList
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Public Property ImageList() As ImageList
        Public Property MaskColor() As Color
        Public Property Name() As String = ""
        Public Property Name6() As String = ""
        Public Property ParentForm() As Form

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SULine
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private mContainer As Control

        Public Property BorderColor() As Color = Color.Black
        Public Property Name() As String = ""
        Public Property Name6() As String = ""
        Public Property ParentForm() As Form
        Public Property X1() As Single
        Public Property X2() As Single
        Public Property Y1() As Single
        Public Property Y2() As Single

        Public Shadows Property Container() As Control
            Get
                Return mContainer
            End Get
            Set(ByVal value As Control)
                If mContainer IsNot Nothing Then RemoveHandler mContainer.Paint, AddressOf PaintLine
                mContainer = value
                If mContainer IsNot Nothing Then AddHandler mContainer.Paint, AddressOf PaintLine
            End Set
        End Property

        Private Sub PaintLine(ByVal sender As Object, ByVal e As PaintEventArgs)
            Using p As New Pen(BorderColor)
                e.Graphics.DrawLine(p, X1 / 15.0F, Y1 / 15.0F, X2 / 15.0F, Y2 / 15.0F)
            End Using
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If mContainer IsNot Nothing Then mContainer.Invalidate()
        End Sub
    End Class
End Namespace
