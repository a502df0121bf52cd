' Stands in for SUControls.SUGridColumn / SUGridLayout / SUGridVListItem: the column
' definitions of an SUGrid (header, width and length in characters, alignment, mask, data type,
' editability), grouped in layouts, and the value-list items a column may carry.
Namespace Global.SUControls
    Public Class SUGridVListItem
        Public Property Text() As String = ""
        Public Property Data() As String = ""
        Public Property Picture() As Image
    End Class

    Public Class SUGridColumn
        Public Property Header() As String = ""
        Public Property HeaderAlign() As SUGridAlignment
        Public Property HeaderFontStyle() As SUGridFontStyle
        Public Property Alignment() As SUGridAlignment
        ' Width and Length are counted in characters.
        Public Property Width() As Integer = 10
        Public Property Length() As Integer
        Public Property Mask() As String = ""
        Public Property DataType() As SUGridColumnDataType
        Public Property ColumnType() As SUGridColumnType
        Public Property Editable() As Boolean
        Public Property Locked() As Boolean
        Public Property Visible() As Boolean = True
        Public Property Field() As String = ""
        Public Property FetchAttributes() As Boolean
        Public Property FontStyle() As SUGridFontStyle
        Public Property HelpButton() As Boolean
        Public Property HelpContextID() As Integer
        Public Property LeaveIfEmpty() As Boolean
        Public Property LeaveIfZero() As Boolean
        Public Property Required() As Boolean
        Public Property Scrollbar() As SUGridScrollBar
        Public Property ThousandDelimiter() As Boolean
        Public Property ToolTipType() As SUGridToolTipType
        Public Property VListCycle() As Boolean
        Public Property VListDefault() As Integer
        Public Property VListStyle() As SUGridVListStyle
        Public Property VListTranslate() As Boolean
        Public Property VListType() As SUGridVListType
        Public Property ZeroIsValid() As Boolean
        Public ReadOnly Property VList() As New List(Of SUGridVListItem)
        ' The text of this column in the grid's current row.
        Public Property Value() As String
            Get
                If Grid Is Nothing Then Return ""
                Return Grid.ColumnText(Grid.IndexOfColumn(Me))
            End Get
            Set(ByVal value As String)
                If Grid IsNot Nothing Then Grid.ColumnText(Grid.IndexOfColumn(Me)) = value
            End Set
        End Property

        ' Text and data of the value-list item at Index (from 1); setting one past the end adds it.
        Public Property VListText(ByVal Index As Integer) As String
            Get
                Return If(Index >= 1 AndAlso Index <= VList.Count, VList(Index - 1).Text, "")
            End Get
            Set(ByVal value As String)
                VListItem(Index).Text = value
            End Set
        End Property

        Public Property VListData(ByVal Index As Integer) As String
            Get
                Return If(Index >= 1 AndAlso Index <= VList.Count, VList(Index - 1).Data, "")
            End Get
            Set(ByVal value As String)
                VListItem(Index).Data = value
            End Set
        End Property

        Private Function VListItem(ByVal Index As Integer) As SUGridVListItem
            While VList.Count < Index
                VList.Add(New SUGridVListItem)
            End While
            Return VList(Index - 1)
        End Function

        ' The column's order mark (see SUGrid.ColumnOrder).
        Public Property Order() As Integer
            Get
                If Grid Is Nothing Then Return 0
                Return Grid.ColumnOrder(Grid.IndexOfColumn(Me))
            End Get
            Set(ByVal value As Integer)
                If Grid IsNot Nothing Then Grid.ColumnOrder(Grid.IndexOfColumn(Me)) = value
            End Set
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return Value
            End Get
        End Property

        Friend Property Grid() As SUGrid
    End Class

    Public Class SUGridLayout
        Public ReadOnly Property Columns() As New List(Of SUGridColumn)
    End Class
End Namespace
