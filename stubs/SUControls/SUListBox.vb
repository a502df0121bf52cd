' Stands in for SUControls.SUListBox / ISUListBox: a list box with the VB6 list surface (AddItem,
' Clear, List, ListCount, Selected, FontSize).
Namespace Global.SUControls
    Public Interface ISUListBox
        Inherits ISUControl
        Sub AddItem(ByVal Item As String, Optional ByVal Index As Integer = -1)
        Sub Clear()
        ReadOnly Property List(ByVal Index As Integer) As String
        ReadOnly Property ListCount() As Integer
        Property Selected(ByVal Index As Integer) As Boolean
    End Interface

    Public Class SUListBox
        Inherits ListBox
        Implements ISUListBox

        Public Sub AddItem(ByVal Item As String, Optional ByVal Index As Integer = -1) Implements ISUListBox.AddItem
            If Index >= 0 AndAlso Index < Items.Count Then Items.Insert(Index, Item) Else Items.Add(Item)
        End Sub

        Public Sub Clear() Implements ISUListBox.Clear
            Items.Clear()
        End Sub

        Public ReadOnly Property List(ByVal Index As Integer) As String Implements ISUListBox.List
            Get
                Return CStr(Items(Index))
            End Get
        End Property

        Public ReadOnly Property ListCount() As Integer Implements ISUListBox.ListCount
            Get
                Return Items.Count
            End Get
        End Property

        Public Property Selected(ByVal Index As Integer) As Boolean Implements ISUListBox.Selected
            Get
                Return GetSelected(Index)
            End Get
            Set(ByVal value As Boolean)
                SetSelected(Index, value)
            End Set
        End Property

        Public Property FontSize() As Single
            Get
                Return Font.SizeInPoints
            End Get
            Set(ByVal value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style)
            End Set
        End Property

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
