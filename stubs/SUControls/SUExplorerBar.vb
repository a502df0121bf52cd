' Stands in for SUControls.SUExplorerBar / SUExplorerBarItem: the side menu of the movements
' module. Bars (groups with a title) hold items; clicking an item raises ItemClick(item). An item
' of type sitTitle is shown but cannot be clicked. Redraw = False holds the drawing while the bars
' are rebuilt.
Namespace Global.SUControls
    Public Enum enuBarType
        sbtInvisible = 1
    End Enum

    Public Enum enuIcon
        sicNenhum = 0
        sicInvisivel = 1
    End Enum

    Public Class SUExplorerBarItem
        Public Property Key() As String = ""
        Public Property Text() As String = ""
        Public Property Tag() As Object
        Public Property ItemType() As enuItemType
        Public Property Icon() As enuIcon
    End Class

    Public Class SUExplorerBarItems
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, SUExplorerBarItem)

        Protected Overrides Function GetKeyForItem(ByVal item As SUExplorerBarItem) As String
            Return item.Key
        End Function

        Public Overloads Function Add(ByVal ItemType As enuItemType, ByVal Key As String, ByVal Text As String, Optional ByVal Icon As enuIcon = enuIcon.sicNenhum) As SUExplorerBarItem
            Dim i As New SUExplorerBarItem With {.ItemType = ItemType, .Key = Key, .Text = Text, .Icon = Icon}
            Add(i)
            Return i
        End Function
    End Class

    Public Class SUExplorerBarBar
        Public Property Key() As String = ""
        Public Property Title() As String = ""
        Public Property BarType() As enuBarType
        Public ReadOnly Property Items() As New SUExplorerBarItems
    End Class

    Public Class SUExplorerBarBars
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, SUExplorerBarBar)

        Protected Overrides Function GetKeyForItem(ByVal item As SUExplorerBarBar) As String
            Return item.Key
        End Function

        Public Overloads Function Add(ByVal BarType As enuBarType, ByVal Key As String, ByVal Title As String) As SUExplorerBarBar
            Dim b As New SUExplorerBarBar With {.BarType = BarType, .Key = Key, .Title = Title}
            Add(b)
            Return b
        End Function
    End Class

    Public Class SUExplorerBar
        Inherits FlowLayoutPanel
        Implements System.ComponentModel.ISupportInitialize

        Private mRedraw As Boolean = True

        Public Event ItemClick(ByRef itm As SUExplorerBarItem)

        Public ReadOnly Property Bars() As New SUExplorerBarBars
        Public Property ImageList() As ImageList

        Public Sub New()
            FlowDirection = FlowDirection.TopDown
            WrapContents = False
        End Sub

        Public Property Redraw() As Boolean
            Get
                Return mRedraw
            End Get
            Set(ByVal value As Boolean)
                mRedraw = value
                If value Then Rebuild()
            End Set
        End Property

        ' Shows each bar's title and its items.
        Private Sub Rebuild()
            SuspendLayout()
            Controls.Clear()
            Dim w As Integer = Math.Max(40, ClientSize.Width - 20)
            For Each b As SUExplorerBarBar In Bars
                Controls.Add(New Label With {.Text = b.Title, .Width = w, .Font = New Font(Font, FontStyle.Bold), .BackColor = SystemColors.ActiveCaption, .ForeColor = SystemColors.ActiveCaptionText})
                For Each i As SUExplorerBarItem In b.Items
                    Dim item As SUExplorerBarItem = i
                    If item.ItemType = enuItemType.sitTitle Then
                        Controls.Add(New Label With {.Text = item.Text, .Width = w, .ForeColor = SystemColors.GrayText})
                    Else
                        Dim l As New LinkLabel With {.Text = item.Text, .Width = w}
                        AddHandler l.LinkClicked, Sub(s, e) RaiseEvent ItemClick(item)
                        Controls.Add(l)
                    End If
                Next
            Next
            ResumeLayout()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
