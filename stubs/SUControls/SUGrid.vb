' Stands in for SUControls.SUGrid / ISUGrid: the data grid of the screens. The program holds the
' data; the grid asks for each cell's text through Fetch(Row, Col, Value) when refreshed, reports
' an edited cell through CellValidate(Row, Col, Value, Cancel) and CellChange, a new line
' (Insert key, or Enter/Down past the last line) through RowInsert(Row) and a removed one
' (Shift+Delete / Ctrl+Delete) through RowDelete(Row); the handlers then set Rows and call
' Refresh. Rows, RowIndex and ColumnIndex count from 1. Columns come from the active layout.
Namespace Global.SUControls
    Public Interface ISUGrid
        Inherits ISUControl
        Event Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String)
        Event CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean)
        Event RowChange As EventHandler
        Event RowInfo(ByVal Row As Integer)
        Event ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)
        Event FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String)
        Event FetchUnBound(ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String)
        Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Property Rows() As Integer
        Property RowIndex() As Integer
        Property ColumnIndex() As Integer
        Property ColumnText(ByVal Col As Integer) As String
        ReadOnly Property Column(ByVal Col As Integer) As SUGridColumn
        Property Editable() As Boolean
        Sub Refresh(Optional ByVal Row As Integer = 0)
        WriteOnly Property RefreshColumn() As Integer
        Property ColumnVisible(ByVal Col As Integer) As Boolean
        Property ColumnStyle(ByVal Col As Integer) As SUGridStyle
        Property ColumnOrder(ByVal Col As Integer) As Integer
        Property Columns() As Integer
        Property Recordset() As VBLibrary.DAORecordset
        Property Header() As String
        Sub Clear()
    End Interface

    Public Class SUGridMenus
        Inherits System.Collections.ObjectModel.Collection(Of ToolStripItem)

        Private ReadOnly mGrid As SUGrid

        Friend Sub New(ByVal grid As SUGrid)
            mGrid = grid
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ToolStripItem)
            MyBase.InsertItem(index, item)
            mGrid.MenuAdded(item)
        End Sub
    End Class

    Public Class SUGrid
        Inherits UserControl
        Implements ISUGrid, System.ComponentModel.ISupportInitialize

        Private WithEvents dgv As New GridView
        Private ReadOnly mLayouts As New List(Of SUGridLayout)
        Private mRows As Integer
        Private mBuilt As Boolean
        Private mFilling As Boolean

        Public Event Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Implements ISUGrid.Fetch
        Public Event FetchUnBound(ByRef Row As Integer, ByRef Col As Short, ByRef Bookmark As Object, ByRef Value As String) Implements ISUGrid.FetchUnBound
        Public Event FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Implements ISUGrid.FetchToolTip
        Public Event FetchPicture(ByVal Row As Integer, ByVal Col As Short, ByRef wPicture As Image)
        Public Event CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Implements ISUGrid.CellValidate
        Public Event CellWillChange(ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean)
        Public Event CellChange As EventHandler
        Public Event CellDrag(ByVal Row As Integer, ByVal Col As Short)
        Public Event RowInsert(ByVal Row As Integer)
        Public Event RowDelete(ByVal Row As Integer)
        Public Event RowChange As EventHandler Implements ISUGrid.RowChange
        Public Event RowInfo(ByVal Row As Integer) Implements ISUGrid.RowInfo
        Public Event ColumnChange As EventHandler
        Public Event ButtonClick As EventHandler
        Public Event ButtonClickExt(ByVal Col As Short)
        Public Event ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean) Implements ISUGrid.ClickOnPoint
        Public Event DblClick As EventHandler
        Public Event DblClickExt(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short)
        Public Event ItemMenuClick(ByVal Value As Short)
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Implements ISUGrid.KeyDown
        Public Shadows Event KeyPress(ByRef KeyAscii As Short)

        Public Sub New()
            dgv.Owner = Me
            dgv.Dock = DockStyle.Fill
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = False
            dgv.AllowUserToResizeRows = False
            dgv.RowHeadersWidth = 24
            dgv.SelectionMode = DataGridViewSelectionMode.CellSelect
            dgv.MultiSelect = False
            dgv.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            dgv.ShowCellToolTips = True
            Controls.Add(dgv)
            Controls.Add(lblHeader)
        End Sub

#Region "Layout"
        Public ReadOnly Property Layouts() As List(Of SUGridLayout)
            Get
                Return mLayouts
            End Get
        End Property

        ' Whether the user may resize the columns.
        Public Property UserLayout() As Boolean
            Get
                Return dgv.AllowUserToResizeColumns
            End Get
            Set(ByVal value As Boolean)
                dgv.AllowUserToResizeColumns = value
            End Set
        End Property

        ' The columns of the grid's layout.
        Private ReadOnly Property Cols() As List(Of SUGridColumn)
            Get
                Return If(mLayouts.Count = 0, mNoLayout.Columns, mLayouts(0).Columns)
            End Get
        End Property

        ' Columns of a grid whose designer part has not added its layout yet.
        Private ReadOnly mNoLayout As New SUGridLayout

        ' Applies a column's definition again after the program changed it (header, width,
        ' visibility, editability, lookup button).
        Public WriteOnly Property RefreshColumn() As Integer Implements ISUGrid.RefreshColumn
            Set(ByVal value As Integer)
                If value < 1 OrElse value > dgv.ColumnCount OrElse value > Cols.Count Then Return
                Dim c As SUGridColumn = Cols(value - 1)
                Dim dc As DataGridViewColumn = dgv.Columns(value - 1)
                dc.HeaderText = c.Header
                dc.Visible = c.Visible
                dc.DefaultCellStyle.Alignment = CellAlign(c.Alignment)
                ApplyEditable()
                dgv.InvalidateColumn(value - 1)
            End Set
        End Property

        Public ReadOnly Property Column(ByVal Col As Integer) As SUGridColumn Implements ISUGrid.Column
            Get
                Return Cols(Col - 1)
            End Get
        End Property

        Friend Function IndexOfColumn(ByVal c As SUGridColumn) As Integer
            Return Cols.IndexOf(c) + 1
        End Function

        Public Property ColumnVisible(ByVal Col As Integer) As Boolean Implements ISUGrid.ColumnVisible
            Get
                Return Cols(Col - 1).Visible
            End Get
            Set(ByVal value As Boolean)
                Cols(Col - 1).Visible = value
                If Col <= dgv.ColumnCount Then dgv.Columns(Col - 1).Visible = value
            End Set
        End Property

        Private ReadOnly mColumnStyle As New Dictionary(Of Integer, SUGridStyle)

        ' Number of columns of the layout: columns are added or dropped at the end.
        Public Property Columns() As Integer Implements ISUGrid.Columns
            Get
                Return Cols.Count
            End Get
            Set(ByVal value As Integer)
                If mLayouts.Count = 0 Then mLayouts.Add(mNoLayout)
                While Cols.Count > Math.Max(0, value)
                    Cols.RemoveAt(Cols.Count - 1)
                End While
                While Cols.Count < value
                    Cols.Add(New SUGridColumn)
                End While
                BuildColumns()
            End Set
        End Property

        Private ReadOnly mColumnOrder As New Dictionary(Of Integer, Integer)
        Private ReadOnly mColumnScrollbar As New Dictionary(Of Integer, SUGridScrollBar)

        ' The order mark of a column (1 ascending, 2 descending), shown in its header.
        Public Property ColumnOrder(ByVal Col As Integer) As Integer Implements ISUGrid.ColumnOrder
            Get
                Dim v As Integer
                mColumnOrder.TryGetValue(Col, v)
                Return v
            End Get
            Set(ByVal value As Integer)
                mColumnOrder(Col) = value
                If Col >= 1 AndAlso Col <= dgv.ColumnCount Then
                    Dim h As DataGridViewColumnHeaderCell = dgv.Columns(Col - 1).HeaderCell
                    Dim t As String = h.Value?.ToString().TrimEnd(" "c, ChrW(&H25B2), ChrW(&H25BC))
                    h.Value = t & If(value = 1, " " & ChrW(&H25B2), If(value = 2, " " & ChrW(&H25BC), ""))
                End If
            End Set
        End Property

        Public Property ColumnScrollbar(ByVal Col As Integer) As SUGridScrollBar
            Get
                Dim v As SUGridScrollBar
                mColumnScrollbar.TryGetValue(Col, v)
                Return v
            End Get
            Set(ByVal value As SUGridScrollBar)
                mColumnScrollbar(Col) = value
            End Set
        End Property

        Public Property ColumnStyle(ByVal Col As Integer) As SUGridStyle Implements ISUGrid.ColumnStyle
            Get
                Dim v As SUGridStyle = Nothing
                mColumnStyle.TryGetValue(Col, v)
                Return v
            End Get
            Set(ByVal value As SUGridStyle)
                mColumnStyle(Col) = value
            End Set
        End Property

        Private Sub BuildColumns()
            mBuilt = True
            dgv.Rows.Clear()
            dgv.Columns.Clear()
            Dim cw As Integer = TextRenderer.MeasureText("X", Font).Width
            For Each c As SUGridColumn In Cols
                c.Grid = Me
                Dim dc As New DataGridViewTextBoxColumn
                dc.HeaderText = c.Header
                dc.Width = Math.Max(16, c.Width * cw + 6)
                dc.Visible = c.Visible
                dc.SortMode = DataGridViewColumnSortMode.NotSortable
                dc.DefaultCellStyle.Alignment = CellAlign(c.Alignment)
                dc.HeaderCell.Style.Alignment = CellAlign(c.HeaderAlign)
                If c.Length > 0 Then dc.MaxInputLength = c.Length
                dgv.Columns.Add(dc)
            Next
            SetRowCount(mRows)
            ApplyEditable()
        End Sub

        ' Carries changes the program made to the column definitions over to the grid.
        Private Sub SyncColumns()
            Dim cw As Integer = TextRenderer.MeasureText("X", Font).Width
            For i As Integer = 0 To Math.Min(Cols.Count, dgv.ColumnCount) - 1
                Dim c As SUGridColumn = Cols(i), dc As DataGridViewColumn = dgv.Columns(i)
                If dc.HeaderText.TrimEnd(" "c, ChrW(&H25B2), ChrW(&H25BC)) <> c.Header Then dc.HeaderText = c.Header
                If dc.Width <> Math.Max(16, c.Width * cw + 6) AndAlso Not dgv.AllowUserToResizeColumns Then dc.Width = Math.Max(16, c.Width * cw + 6)
                dc.Visible = c.Visible
                dc.DefaultCellStyle.Alignment = CellAlign(c.Alignment)
            Next
            ApplyEditable()
        End Sub

        Private Shared Function CellAlign(ByVal a As SUGridAlignment) As DataGridViewContentAlignment
            Select Case CInt(a)
                Case 1 : Return DataGridViewContentAlignment.MiddleRight
                Case 2 : Return DataGridViewContentAlignment.MiddleCenter
                Case Else : Return DataGridViewContentAlignment.MiddleLeft
            End Select
        End Function
#End Region

#Region "Rows and cells"
        Public Property Rows() As Integer Implements ISUGrid.Rows
            Get
                Return mRows
            End Get
            Set(ByVal value As Integer)
                mRows = Math.Max(0, value)
                SetRowCount(mRows)
            End Set
        End Property

        Private Sub SetRowCount(ByVal n As Integer)
            If Not mBuilt OrElse dgv.ColumnCount = 0 Then Return
            mFilling = True
            Try
                If dgv.IsCurrentCellInEditMode Then dgv.CancelEdit()
                While dgv.RowCount > n
                    dgv.Rows.RemoveAt(dgv.RowCount - 1)
                End While
                If dgv.RowCount < n Then dgv.Rows.Add(n - dgv.RowCount)
            Finally
                mFilling = False
            End Try
        End Sub

        ' The current line, from 1; 0 when the grid has none.
        Public Property RowIndex() As Integer Implements ISUGrid.RowIndex
            Get
                If dgv.CurrentCell Is Nothing Then Return If(mRows > 0, 1, 0)
                Return dgv.CurrentCell.RowIndex + 1
            End Get
            Set(ByVal value As Integer)
                ' 0 leaves the grid without a current line; moving to another line raises
                ' RowChange, as a click on it does (a program sets 0 and then 1 to have the first
                ' line's details shown).
                If value = 0 AndAlso dgv.CurrentCell IsNot Nothing Then
                    mFilling = True
                    Try
                        dgv.CurrentCell = Nothing
                    Finally
                        mFilling = False
                    End Try
                    mLastRow = -1
                    Return
                End If
                If value < 1 OrElse value > dgv.RowCount Then Return
                Dim locAntes As Integer = mLastRow
                MoveTo(value, ColumnIndex)
                If mLastRow <> locAntes Then RaiseEvent RowChange(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ColumnIndex() As Integer Implements ISUGrid.ColumnIndex
            Get
                If dgv.CurrentCell Is Nothing Then Return 1
                Return dgv.CurrentCell.ColumnIndex + 1
            End Get
            Set(ByVal value As Integer)
                If value < 1 OrElse value > dgv.ColumnCount Then Return
                MoveTo(RowIndex, value)
            End Set
        End Property

        Private Sub MoveTo(ByVal row As Integer, ByVal col As Integer)
            If row < 1 OrElse row > dgv.RowCount OrElse col < 1 OrElse col > dgv.ColumnCount Then Return
            If Not dgv.Columns(col - 1).Visible Then
                ' Mono's Columns.GetFirstColumn always gives Nothing: the first visible column by hand.
                Dim first As DataGridViewColumn = dgv.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(dc) dc.Visible)
                If first Is Nothing Then Return
                col = first.Index + 1
            End If
            mFilling = True
            Try
                dgv.CurrentCell = dgv.Rows(row - 1).Cells(col - 1)
            Finally
                mFilling = False
            End Try
        End Sub

        ' The text of a column in the current line (while a line is fetched, of that line: a column a
        ' field fills gives the field, whose cell may not be filled yet).
        Public Property ColumnText(ByVal Col As Integer) As String Implements ISUGrid.ColumnText
            Get
                Dim r As Integer = If(mFetchRow > 0, mFetchRow, RowIndex)
                If r < 1 OrElse r > dgv.RowCount OrElse Col < 1 OrElse Col > dgv.ColumnCount Then Return ""
                If mFetchRow > 0 Then Return If(Vinculada(Col), BoundText(r, Col), CStr(If(dgv.Rows(r - 1).Cells(Col - 1).Value, "")))
                If dgv.IsCurrentCellInEditMode AndAlso dgv.CurrentCell.ColumnIndex = Col - 1 AndAlso dgv.EditingControl IsNot Nothing Then Return dgv.EditingControl.Text
                Return CStr(If(dgv.Rows(r - 1).Cells(Col - 1).Value, ""))
            End Get
            Set(ByVal value As String)
                Dim r As Integer = RowIndex
                If r < 1 OrElse r > dgv.RowCount OrElse Col < 1 OrElse Col > dgv.ColumnCount Then Return
                dgv.Rows(r - 1).Cells(Col - 1).Value = If(value, "")
                If dgv.IsCurrentCellInEditMode AndAlso dgv.CurrentCell.ColumnIndex = Col - 1 AndAlso dgv.EditingControl IsNot Nothing Then dgv.EditingControl.Text = If(value, "")
            End Set
        End Property

        ' The text of a cell: the bound field of the line's record, then what Fetch and (for a
        ' column no field fills) FetchUnBound give; a number in a Numeric column's mask. While
        ' they run, ColumnText and Recordset refer to that line.
        Private Function FetchText(ByVal row As Integer, ByVal col As Integer) As String
            Dim v As String = BoundText(row, col)
            Dim r As Integer = row
            Dim c As Short = CShort(col)
            Dim before As Integer = mFetchRow
            mFetchRow = row
            Try
                RaiseEvent Fetch(r, c, v)
                Dim bookmark As Object = row
                If Not Vinculada(col) Then RaiseEvent FetchUnBound(r, c, bookmark, v)
            Finally
                mFetchRow = before
            End Try
            ' A number given to a Numeric column shows in the column's mask, as a bound field does.
            If col <= Cols.Count AndAlso Cols(col - 1).DataType = SUGridColumnDataType.Numeric AndAlso IsNumeric(v) Then v = SUVB6.FormatMask(CDec(v), Cols(col - 1).Mask)
            Return If(v, "")
        End Function

        Private mFetchRow As Integer
        Private mRs As VBLibrary.DAORecordset

        ' Bound mode: the grid shows this recordset, a line per record; a column with a Field shows
        ' that field, and the recordset stands on the current line's record. Nothing empties it.
        Public Property Recordset() As VBLibrary.DAORecordset Implements ISUGrid.Recordset
            Get
                Return mRs
            End Get
            Set(ByVal value As VBLibrary.DAORecordset)
                mRs = value
                Rows = If(value Is Nothing, 0, value.RecordCount)
                Refresh(0)
                If mRows > 0 Then RowIndex = 1
            End Set
        End Property

        Private Sub PositionAt(ByVal row As Integer)
            If mRs Is Nothing OrElse row < 1 OrElse row > mRs.RecordCount Then Return
            mRs.MoveFirst()
            For i As Integer = 2 To row
                mRs.MoveNext()
            Next
        End Sub

        ' True when a field of the bound recordset fills the column (FetchUnBound is for the others).
        Private Function Vinculada(ByVal col As Integer) As Boolean
            If mRs Is Nothing OrElse col < 1 OrElse col > Cols.Count OrElse Cols(col - 1).Field = "" Then Return False
            Return mRs.Fields.Cast(Of VBLibrary.DAOField)().Any(Function(fld) String.Equals(fld.Name, Cols(col - 1).Field, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function BoundText(ByVal row As Integer, ByVal col As Integer) As String
            If mRs Is Nothing OrElse col < 1 OrElse col > Cols.Count OrElse Cols(col - 1).Field = "" Then Return ""
            PositionAt(row)
            If mRs.EOF Then Return ""
            Dim f As String = Cols(col - 1).Field
            For Each fld As VBLibrary.DAOField In mRs.Fields
                If String.Equals(fld.Name, f, StringComparison.OrdinalIgnoreCase) Then Return SUVB6.FormatMask(fld.Value, Cols(col - 1).Mask)
            Next
            Return ""
        End Function

        ' Asks the program again for the cells of one line, or of all lines when Row is 0.
        Public Overloads Sub Refresh(Optional ByVal Row As Integer = 0) Implements ISUGrid.Refresh
            If Not mBuilt OrElse dgv.ColumnCount <> Cols.Count Then BuildColumns() Else SyncColumns()
            If dgv.RowCount <> mRows Then SetRowCount(mRows)
            mFilling = True
            Try
                For r As Integer = If(Row = 0, 1, Row) To If(Row = 0, dgv.RowCount, Math.Min(Row, dgv.RowCount))
                    For c As Integer = 1 To dgv.ColumnCount
                        dgv.Rows(r - 1).Cells(c - 1).Value = FetchText(r, c)
                    Next
                Next
            Finally
                mFilling = False
            End Try
            PositionAt(RowIndex)
            dgv.Invalidate()
        End Sub

        ' Empties the grid.
        Public Sub Clear() Implements ISUGrid.Clear
            Rows = 0
        End Sub
#End Region

#Region "Properties set by the designer"
        Public Property Editable() As Boolean Implements ISUGrid.Editable
            Get
                Return mEditable
            End Get
            Set(ByVal value As Boolean)
                mEditable = value
                ApplyEditable()
            End Set
        End Property
        Private mEditable As Boolean

        Private Sub ApplyEditable()
            dgv.ReadOnly = Not mEditable
            If Not mEditable Then Return
            Dim i As Integer = 0
            For Each c As SUGridColumn In Cols
                If i < dgv.ColumnCount Then dgv.Columns(i).ReadOnly = Not c.Editable OrElse c.Locked
                i += 1
            Next
        End Sub

        Public Property AutoRedraw() As Boolean
        Public Property FillStyle() As Integer
        Public Property KeyPreview() As Boolean
        Public Property HelpContextID() As Integer
        Public Property LineInsertType() As SUGridLineInsertType
        Public Property RemoveEmptyRowOnExit() As Boolean
        Public Property InsertEmptyRowOnEnter() As Boolean
        Public Property DataMode() As SUGridDataMode
        Public Property ExitMode() As SUGridSelectionExitMode
        Public Property MarqueeStyle() As SUGridMarqueeStyle
        Public Property AllowTabs() As Boolean
        Public Property HasPopUpMenu() As Boolean
        Public Property HorzScrollBar() As SUGridScrollBar
        ' A title shown above the columns.
        Public Property Header() As String Implements ISUGrid.Header
            Get
                Return lblHeader.Text
            End Get
            Set(ByVal value As String)
                lblHeader.Text = If(value, "")
                lblHeader.Visible = lblHeader.Text <> ""
            End Set
        End Property
        Private ReadOnly lblHeader As New Label With {.Dock = DockStyle.Top, .Visible = False, .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = Windows.Forms.BorderStyle.FixedSingle}
        Public Property HeaderAlign() As SUGridAlignment
        Public Property HeaderBackColor() As Color
        Public Property HeaderForeColor() As Color
        Public Property SelectedBackColor() As Color
        Public Property SelectedForeColor() As Color
        Public Property DragIcon() As Image
        Public Property Align() As Integer

        ' Entries of the grid's pop-up menu; a click raises ItemMenuClick(position from 0).
        Public ReadOnly Property Menus() As New SUGridMenus(Me)

        Friend Sub MenuAdded(ByVal m As ToolStripItem)
            If ContextMenuStrip Is Nothing Then ContextMenuStrip = New ContextMenuStrip
            dgv.ContextMenuStrip = ContextMenuStrip
            Dim index As Short = CShort(ContextMenuStrip.Items.Count)
            ContextMenuStrip.Items.Add(m)
            AddHandler m.Click, Sub(s, e) RaiseEvent ItemMenuClick(index)
        End Sub
        Public Property ToolTip1() As ToolTip

        Public ReadOnly Property hWnd() As Integer
            Get
                Return Handle.ToInt32()
            End Get
        End Property

        ' VB6 Drag: 1 begins dragging the grid (its current cell), 0 cancels.
        Public Sub Drag(Optional ByVal Action As Integer = 1)
            If Action = 1 AndAlso RowIndex > 0 Then
                DoDragDrop(New DataObject(GetType(Control).FullName, Me), DragDropEffects.Copy Or DragDropEffects.Move)
            End If
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            BuildColumns()
        End Sub
#End Region

#Region "User actions"
        Private Sub dgv_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dgv.CellValidating
            If mFilling OrElse Not dgv.IsCurrentCellInEditMode Then Return
            Dim Row As Integer = e.RowIndex + 1
            Dim Col As Short = CShort(e.ColumnIndex + 1)
            Dim Value As String = CStr(If(e.FormattedValue, ""))
            Dim Cancel As Boolean = False
            RaiseEvent CellValidate(Row, Col, Value, Cancel)
            If Cancel Then
                e.Cancel = True
            Else
                mValidated = Value
            End If
        End Sub

        ' The value as CellValidate left it is what the cell keeps.
        Private mValidated As String

        Private Sub dgv_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellEndEdit
            If mValidated Is Nothing Then Return
            Dim v As String = mValidated
            mValidated = Nothing
            If e.RowIndex >= 0 AndAlso e.RowIndex < dgv.RowCount AndAlso CStr(If(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "")) <> v Then
                dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = v
            End If
        End Sub

        ' Before a cell is edited: the program may refuse it (Cancel) and ask to go on to the next
        ' cell (GoNext).
        Private Sub dgv_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles dgv.CellBeginEdit
            Dim Row As Integer = e.RowIndex + 1
            Dim Col As Short = CShort(e.ColumnIndex + 1)
            Dim GoNext As Boolean = False, Cancel As Boolean = False
            RaiseEvent CellWillChange(Row, Col, GoNext, Cancel)
            e.Cancel = Cancel
            If Cancel AndAlso GoNext AndAlso Col < dgv.ColumnCount Then BeginInvoke(New MethodInvoker(Sub() MoveTo(Row, Col + 1)))
        End Sub

        Private Sub dgv_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellValueChanged
            If mFilling OrElse e.RowIndex < 0 Then Return
            RaiseEvent CellChange(Me, EventArgs.Empty)
        End Sub

        Private mLastRow As Integer = -1
        Private mLastCol As Integer = -1

        Private Sub dgv_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.CurrentCellChanged
            If dgv.CurrentCell Is Nothing Then Return
            PositionAt(dgv.CurrentCell.RowIndex + 1)
            If dgv.CurrentCell.RowIndex <> mLastRow Then
                mLastRow = dgv.CurrentCell.RowIndex
                If Not mFilling Then RaiseEvent RowChange(Me, EventArgs.Empty)
            End If
            If dgv.CurrentCell.ColumnIndex <> mLastCol Then
                mLastCol = dgv.CurrentCell.ColumnIndex
                If Not mFilling Then RaiseEvent ColumnChange(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub dgv_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellClick
            If e.RowIndex < 0 Then Return
            OnClick(EventArgs.Empty)
        End Sub

        ' A column with HelpButton shows a small lookup button in the current line's cell; a click
        ' on it raises ButtonClick and ButtonClickExt(Col).
        Private Function HelpButtonRect(ByVal row As Integer, ByVal col As Integer) As Rectangle
            If row < 0 OrElse col < 0 OrElse col >= Cols.Count OrElse Not Cols(col).HelpButton Then Return Rectangle.Empty
            If dgv.CurrentCell Is Nothing OrElse dgv.CurrentCell.RowIndex <> row Then Return Rectangle.Empty
            Dim r As Rectangle = dgv.GetCellDisplayRectangle(col, row, False)
            Return New Rectangle(r.Right - 16, r.Top + 1, 15, r.Height - 2)
        End Function

        Private Sub dgv_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles dgv.CellPainting
            Dim b As Rectangle = HelpButtonRect(e.RowIndex, e.ColumnIndex)
            If b.IsEmpty Then Return
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            ControlPaint.DrawButton(e.Graphics, b, ButtonState.Normal)
            TextRenderer.DrawText(e.Graphics, "...", Font, b, SystemColors.ControlText)
            e.Handled = True
        End Sub

        Private Sub dgv_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgv.CellMouseClick
            Dim b As Rectangle = HelpButtonRect(e.RowIndex, e.ColumnIndex)
            If b.IsEmpty OrElse e.Button <> MouseButtons.Left Then Return
            If Not b.Contains(dgv.PointToClient(Control.MousePosition)) Then Return
            RaiseEvent ButtonClick(Me, EventArgs.Empty)
            RaiseEvent ButtonClickExt(CShort(e.ColumnIndex + 1))
        End Sub

        Private Sub dgv_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.RowEnter
            dgv.Invalidate()
        End Sub

        Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellDoubleClick
            If e.RowIndex < 0 Then Return
            RaiseEvent DblClick(Me, EventArgs.Empty)
            RaiseEvent DblClickExt(e.RowIndex + 1, CShort(e.ColumnIndex + 1), 1S)
            OnDoubleClick(EventArgs.Empty)
        End Sub

        Private mDragFrom As Rectangle = Rectangle.Empty

        Private Sub dgv_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgv.CellMouseDown
            If e.RowIndex < 0 Then Return
            Dim sz As Size = SystemInformation.DragSize
            Dim p As Point = dgv.PointToClient(Control.MousePosition)
            mDragFrom = If(e.Button = MouseButtons.Left, New Rectangle(p.X - sz.Width \ 2, p.Y - sz.Height \ 2, sz.Width, sz.Height), Rectangle.Empty)
            Dim Cancel As Boolean = False
            RaiseEvent ClickOnPoint(e.RowIndex + 1, CShort(e.ColumnIndex + 1), SUVB6.ButtonMask(e.Button), Cancel)
            ' A right click asks for the line's details.
            If e.Button = MouseButtons.Right AndAlso Not Cancel Then RaiseEvent RowInfo(e.RowIndex + 1)
        End Sub

        ' Dragging a cell with the left button raises CellDrag; the handler starts the drag (Drag).
        Private Sub dgv_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgv.MouseMove
            If mDragFrom.IsEmpty OrElse e.Button <> MouseButtons.Left OrElse mDragFrom.Contains(e.Location) Then Return
            mDragFrom = Rectangle.Empty
            If RowIndex > 0 AndAlso Not dgv.IsCurrentCellInEditMode Then RaiseEvent CellDrag(RowIndex, CShort(ColumnIndex))
        End Sub

        Private Sub dgv_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgv.MouseUp
            mDragFrom = Rectangle.Empty
        End Sub

        Private Sub dgv_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs) Handles dgv.CellToolTipTextNeeded
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim v As String = ""
            RaiseEvent FetchToolTip(e.RowIndex + 1, CShort(e.ColumnIndex + 1), CStr(If(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "")), v)
            If v <> "" Then e.ToolTipText = v
        End Sub

        ' Keys of the grid (and of the cell being edited): VB6 KeyDown first, then Insert adds a
        ' line, Shift/Ctrl+Delete removes one, Down on the last line adds one when
        ' InsertEmptyRowOnEnter. Returns True when the key was used.
        Friend Function HandleKey(ByVal e As KeyEventArgs) As Boolean
            Dim KeyCode As Short = CShort(e.KeyCode)
            Dim Shift As Short = SUVB6.ShiftMask(e.Modifiers)
            RaiseEvent KeyDown(KeyCode, Shift)
            If KeyCode = 0 Then Return True
            If Not mEditable Then Return False
            If e.KeyCode = Keys.Insert AndAlso e.Modifiers = Keys.None Then
                InsertLine(If(mRows = 0, 1, RowIndex + 1))
                Return True
            ElseIf e.KeyCode = Keys.Delete AndAlso (e.Shift OrElse e.Control) AndAlso mRows > 0 Then
                If dgv.IsCurrentCellInEditMode Then dgv.CancelEdit() : dgv.EndEdit()
                RaiseEvent RowDelete(RowIndex)
                Return True
            ElseIf e.KeyCode = Keys.Down AndAlso e.Modifiers = Keys.None AndAlso RowIndex = mRows AndAlso InsertEmptyRowOnEnter Then
                If dgv.IsCurrentCellInEditMode AndAlso Not dgv.EndEdit() Then Return True
                InsertLine(mRows + 1)
                Return True
            End If
            Return False
        End Function

        Private Shared Function IsDialogKey(ByVal k As Keys) As Boolean
            Return k = Keys.Enter OrElse k = Keys.Escape OrElse k = Keys.Tab
        End Function

        Private Sub dgv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgv.KeyDown
            Dim seen As Keys = dgv.DialogKeySeen
            dgv.DialogKeySeen = Keys.None
            If e.KeyData = seen Then Return
            If HandleKey(e) Then e.Handled = True : e.SuppressKeyPress = True
        End Sub

        Private Sub dgv_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgv.EditingControlShowing
            RemoveHandler e.Control.KeyDown, AddressOf Editor_KeyDown
            AddHandler e.Control.KeyDown, AddressOf Editor_KeyDown
            RemoveHandler e.Control.KeyPress, AddressOf dgv_KeyPress
            AddHandler e.Control.KeyPress, AddressOf dgv_KeyPress
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If IsDialogKey(e.KeyCode) Then Return
            If HandleKey(e) Then e.Handled = True : e.SuppressKeyPress = True
        End Sub

        ' Enter, Esc and Tab reach the grid as dialog keys, before any KeyDown.
        Private Class GridView
            Inherits DataGridView

            Friend Owner As SUGrid
            ' A key already reported here, so that a KeyDown of the same key is not reported again.
            Friend DialogKeySeen As Keys

            Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
                If Owner IsNot Nothing AndAlso IsDialogKey(keyData And Keys.KeyCode) Then
                    DialogKeySeen = keyData
                    If Owner.HandleKey(New KeyEventArgs(keyData)) Then Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End Function
        End Class

        Private Sub InsertLine(ByVal row As Integer)
            RaiseEvent RowInsert(row)
            If row <= mRows Then MoveTo(row, FirstEditableColumn())
        End Sub

        Private Function FirstEditableColumn() As Integer
            For i As Integer = 0 To dgv.ColumnCount - 1
                If dgv.Columns(i).Visible AndAlso Not dgv.Columns(i).ReadOnly Then Return i + 1
            Next
            Return 1
        End Function

        Private Sub dgv_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles dgv.KeyPress
            Dim KeyAscii As Short = CShort(AscW(e.KeyChar))
            RaiseEvent KeyPress(KeyAscii)
            If KeyAscii = 0 Then e.Handled = True Else e.KeyChar = ChrW(KeyAscii)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            dgv.Focus()
        End Sub
#End Region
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
