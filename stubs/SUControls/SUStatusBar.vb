' Stands in for SUControls.SUStatusBar / SUStatusBarPanel: the status bar of the MDI forms, with
' panels found by Name (Panels.Item("Almox").Text = ...) and PanelClick(name) when one is clicked.
Namespace Global.SUControls
    Public Class SUStatusBarPanel
        Inherits ToolStripStatusLabel

        Public Property HasBorder() As Boolean
            Get
                Return BorderSides <> ToolStripStatusLabelBorderSides.None
            End Get
            Set(ByVal value As Boolean)
                BorderSides = If(value, ToolStripStatusLabelBorderSides.All, ToolStripStatusLabelBorderSides.None)
            End Set
        End Property

        Public Property RightOriented() As Boolean

        Public Property Picture() As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        Public Shadows Property AutoSize() As Boolean
            Get
                Return Spring
            End Get
            Set(ByVal value As Boolean)
                Spring = value
            End Set
        End Property

        Public Sub New()
            MyBase.AutoSize = False
            HasBorder = True
            TextAlign = ContentAlignment.MiddleLeft
        End Sub
    End Class

    Public Class SUStatusBarPanels
        Inherits System.Collections.ObjectModel.Collection(Of SUStatusBarPanel)

        Private ReadOnly mBar As SUStatusBar

        Friend Sub New(ByVal bar As SUStatusBar)
            mBar = bar
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As SUStatusBarPanel
            Get
                For Each p As SUStatusBarPanel In Me
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New ArgumentException("Painel inexistente: " & name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SUStatusBarPanel)
            MyBase.InsertItem(index, item)
            mBar.Items.Add(item)
        End Sub
    End Class

    Public Class SUStatusBar
        Inherits StatusStrip
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mPanels As SUStatusBarPanels
        Private mAlign As Integer

        Public Event PanelClick(ByVal name As String)

        Public Sub New()
            mPanels = New SUStatusBarPanels(Me)
        End Sub

        Public ReadOnly Property Panels() As SUStatusBarPanels
            Get
                Return mPanels
            End Get
        End Property

        Public Property AutoRedraw() As Boolean

        ' VB6 Align: 1 top, 2 bottom.
        Public Property Align() As Integer
            Get
                Return mAlign
            End Get
            Set(ByVal value As Integer)
                mAlign = value
                Dock = If(value = 1, DockStyle.Top, DockStyle.Bottom)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnItemClicked(ByVal e As ToolStripItemClickedEventArgs)
            MyBase.OnItemClicked(e)
            RaiseEvent PanelClick(e.ClickedItem.Name)
        End Sub
    End Class
End Namespace
