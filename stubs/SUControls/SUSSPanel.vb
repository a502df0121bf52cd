' Stands in for SUControls.SUSSPanel: a VB6 3D panel used as a caption bar (its Caption/Text
' drawn inside a bordered panel).
Namespace Global.SUControls
    Public Class SUSSPanel
        Inherits Label

        Private mAlign As Integer

        Public Property Alignment() As Integer
        Public Property BackStyle() As Integer
        Public Property FloodType() As Integer
        Public Property PictureBackgroundStyle() As Integer

        Public Sub New()
            TextAlign = ContentAlignment.MiddleLeft
            MyBase.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        End Sub

        Public Property Caption() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ' VB6 BorderStyle: 0 none, otherwise a border.
        Public Shadows Property BorderStyle() As Integer
            Get
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, 0, 1)
            End Get
            Set(ByVal value As Integer)
                MyBase.BorderStyle = If(value = 0, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.Fixed3D)
            End Set
        End Property

        ' VB6 Align: 1 top, 2 bottom, 3 left, 4 right.
        Public Property Align() As Integer
            Get
                Return mAlign
            End Get
            Set(ByVal value As Integer)
                mAlign = value
                Dock = If(value = 1, DockStyle.Top, If(value = 2, DockStyle.Bottom, If(value = 3, DockStyle.Left, If(value = 4, DockStyle.Right, DockStyle.None))))
            End Set
        End Property
    End Class
End Namespace
