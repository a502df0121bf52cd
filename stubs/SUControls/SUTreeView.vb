' Stands in for SUControls.SUTreeView / ISUTreeView: a tree view with the VB6 (MSComctlLib) node
' surface the screens use: Nodes(index from 1, or key), Nodes.Add(Relative, Relationship, Key,
' Text), Nodes.Count/Clear, a node's Key, Index and Image (ImageList index from 1), and the VB6
' events NodeClick(Node), Click, KeyDown(KeyCode, Shift), MouseDown(Button, Shift, x, y).
Namespace Global.SUControls
    Public Interface ISUTreeView
        Inherits ISUControl
        ReadOnly Property Nodes() As SUTreeNodes
    End Interface

    Public Class SUTreeNode
        Inherits VBLibrary.VB6Node

        Friend Owner As SUTreeNodes

        Public Property Key() As String
            Get
                Return Name
            End Get
            Set(ByVal value As String)
                Name = value
            End Set
        End Property

        ' Position in the tree's Nodes, from 1.
        Public Shadows ReadOnly Property Index() As Integer
            Get
                Return If(Owner Is Nothing, 0, Owner.IndexOf(Me) + 1)
            End Get
        End Property

        ' VB6 Image: the ImageList picture, from 1.
        Public Property Image() As Integer
            Get
                Return ImageIndex + 1
            End Get
            Set(ByVal value As Integer)
                ImageIndex = value - 1
                SelectedImageIndex = value - 1
            End Set
        End Property
    End Class

    Public Class SUTreeNodes
        Private ReadOnly mTree As SUTreeView
        Private ReadOnly mAll As New List(Of SUTreeNode)

        Friend Sub New(ByVal tree As SUTreeView)
            mTree = tree
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As SUTreeNode
            Get
                If TypeOf Index Is String Then
                    Return mAll.First(Function(n) n.Key = CStr(Index))
                End If
                Return mAll(CInt(Index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mAll.Count
            End Get
        End Property

        Friend Function IndexOf(ByVal n As SUTreeNode) As Integer
            Return mAll.IndexOf(n)
        End Function

        ' Relationship 4 (tvwChild) puts the node under Relative (a key or an index); otherwise
        ' it is added at the top level.
        Public Function Add(Optional ByVal Relative As Object = Nothing, Optional ByVal Relationship As Object = Nothing,
                            Optional ByVal Key As Object = Nothing, Optional ByVal Text As Object = Nothing,
                            Optional ByVal Image As Object = Nothing, Optional ByVal SelectedImage As Object = Nothing) As SUTreeNode
            Dim n As New SUTreeNode With {.Owner = Me, .Text = If(Text Is Nothing, "", CStr(Text))}
            ' The key is not checked for duplicates here, while MSComctlLib raises an error when a
            ' key is already in use. In this stub a repeated key is accepted, and Nodes(key)
            ' returns the first node that was added with it.
            If Key IsNot Nothing Then n.Key = CStr(Key)
            If Image IsNot Nothing Then n.Image = CInt(Image)
            ' In MSComctlLib a Relative with tvwFirst 0, tvwLast 1, tvwNext 2 or tvwPrevious 3
            ' places the node beside Relative, and tvwNext applies when Relationship is omitted.
            ' Here every such call appends the node after all root nodes instead.
            If Relative IsNot Nothing AndAlso Relationship IsNot Nothing AndAlso CInt(Relationship) = 4 Then
                Item(Relative).Nodes.Add(n)
            Else
                mTree.BaseNodes.Add(n)
            End If
            mAll.Add(n)
            Return n
        End Function

        Public Sub Clear()
            mAll.Clear()
            mTree.BaseNodes.Clear()
        End Sub
    End Class

    Public Class SUTreeView
        Inherits TreeView
        Implements ISUTreeView

        Private ReadOnly mNodes As SUTreeNodes

        Public Event NodeClick(ByVal Node As VBLibrary.VB6Node)
        Public Shadows Event Click As EventHandler
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Public Shadows Event MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Public Sub New()
            mNodes = New SUTreeNodes(Me)
        End Sub

        Public Shadows ReadOnly Property Nodes() As SUTreeNodes Implements ISUTreeView.Nodes
            Get
                Return mNodes
            End Get
        End Property

        Friend ReadOnly Property BaseNodes() As TreeNodeCollection
            Get
                Return MyBase.Nodes
            End Get
        End Property

        Public Shadows Property ImageList() As Object
            Get
                Return MyBase.ImageList
            End Get
            Set(ByVal value As Object)
                Dim sl As SUImageList = TryCast(value, SUImageList)
                MyBase.ImageList = If(sl IsNot Nothing, sl.ImageList, TryCast(value, ImageList))
            End Set
        End Property

        Public Shadows Property LabelEdit() As Integer
            Get
                Return If(MyBase.LabelEdit, 0, 1)
            End Get
            Set(ByVal value As Integer)
                MyBase.LabelEdit = (value = 0)
            End Set
        End Property

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            SelectedNode = e.Node
            RaiseEvent NodeClick(TryCast(e.Node, VBLibrary.VB6Node))
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent Click(Me, e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim k As Short = CShort(e.KeyCode), s As Short = SUVB6.ShiftMask(e.Modifiers)
            RaiseEvent KeyDown(k, s)
            If k = 0 Then e.Handled = True
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim b As Short = SUVB6.ButtonMask(e.Button), s As Short = SUVB6.ShiftMask(Control.ModifierKeys)
            Dim x As Single = e.X, y As Single = e.Y
            RaiseEvent MouseDown(b, s, x, y)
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
