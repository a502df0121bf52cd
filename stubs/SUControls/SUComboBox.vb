' Stands in for SUControls.SUComboBox / ISUComboBox: a combo box with the VB6 list surface
' (AddItem, RemoveItem, Clear, List, ListCount, ListIndex, ItemData, NewIndex, Style) whose Click is
' raised when the selection changes, by the user or by code, as VB6 does.
Namespace Global.SUControls
    Public Interface ISUComboBox
        Inherits ISUControl
        Sub AddItem(ByVal Item As String, Optional ByVal Index As Integer = -1)
        Sub RemoveItem(ByVal Index As Integer)
        Sub Clear()
        Property ItemData(ByVal Index As Integer) As Integer
        Property List(ByVal Index As Integer) As String
        ReadOnly Property ListCount() As Integer
        Property ListIndex() As Integer
        ReadOnly Property NewIndex() As Integer
    End Interface

    Public Class SUComboBox
        Inherits ComboBox
        Implements ISUComboBox

        ' One entry of the list: its text and its ItemData.
        Private Class Entry
            Public Text As String
            Public Data As Integer
            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        Private mNewIndex As Integer = -1

        Public Shadows Event Click As EventHandler

        Public Property HelpContextID() As Integer

        ' VB6 Style: 0 drop-down combo, 1 simple combo, 2 drop-down list.
        Public Property Style() As Integer
            Get
                Select Case DropDownStyle
                    Case ComboBoxStyle.Simple : Return 1
                    Case ComboBoxStyle.DropDownList : Return 2
                    Case Else : Return 0
                End Select
            End Get
            Set(ByVal value As Integer)
                DropDownStyle = If(value = 1, ComboBoxStyle.Simple, If(value = 2, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown))
            End Set
        End Property

        Public Sub AddItem(ByVal Item As String, Optional ByVal Index As Integer = -1) Implements ISUComboBox.AddItem
            Dim e As New Entry With {.Text = If(Item, "")}
            If Index >= 0 AndAlso Index < Items.Count AndAlso Not Sorted Then
                Items.Insert(Index, e)
                mNewIndex = Index
            Else
                mNewIndex = Items.Add(e)
            End If
        End Sub

        Public Sub RemoveItem(ByVal Index As Integer) Implements ISUComboBox.RemoveItem
            Items.RemoveAt(Index)
        End Sub

        Public Sub Clear() Implements ISUComboBox.Clear
            Items.Clear()
            mNewIndex = -1
        End Sub

        Public Property ItemData(ByVal Index As Integer) As Integer Implements ISUComboBox.ItemData
            Get
                Return DirectCast(Items(Index), Entry).Data
            End Get
            Set(ByVal value As Integer)
                DirectCast(Items(Index), Entry).Data = value
            End Set
        End Property

        Public Property List(ByVal Index As Integer) As String Implements ISUComboBox.List
            Get
                If Index < 0 OrElse Index >= Items.Count Then Return ""
                Return Items(Index).ToString()
            End Get
            Set(ByVal value As String)
                Dim e As Entry = DirectCast(Items(Index), Entry)
                e.Text = value
                Items(Index) = e
            End Set
        End Property

        Public ReadOnly Property ListCount() As Integer Implements ISUComboBox.ListCount
            Get
                Return Items.Count
            End Get
        End Property

        Public Property ListIndex() As Integer Implements ISUComboBox.ListIndex
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public ReadOnly Property NewIndex() As Integer Implements ISUComboBox.NewIndex
            Get
                Return mNewIndex
            End Get
        End Property

        ' Text/data pairs separated by "\r" (as the designer writes them).
        Public Property ItemDataValues() As String
            Get
                Return String.Join("\r", Items.Cast(Of Entry)().Select(Function(x) x.Text & "\r" & x.Data))
            End Get
            Set(ByVal value As String)
                Clear()
                Dim p() As String = If(value, "").Split(New String() {"\r", vbCr}, StringSplitOptions.None)
                For i As Integer = 0 To p.Length - 2 Step 2
                    AddItem(p(i))
                    ItemData(mNewIndex) = CInt(Val(p(i + 1)))
                Next
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not SUForm.Initializing Then RaiseEvent Click(Me, e)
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
