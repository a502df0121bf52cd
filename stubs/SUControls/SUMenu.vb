' Stands in for SUControls.SUMenu / SUMainMenu / ISUMenu: the menu entries of the MDI forms
' (ToolStripMenuItem with a HelpContextID). The entry last clicked is remembered, so a screen
' opened from it knows its menu (SUButtonBar.Menu, used for permissions and logs).
Namespace Global.SUControls
    Public Interface ISUMenu
        Property HelpContextID() As Integer
        Property Text() As String
        Property Enabled() As Boolean
        Property Tag() As Object
        Property Name() As String
    End Interface

    Public Class SUMenu
        Inherits VBLibrary.VB6Menu
        Implements ISUMenu

        ' The entry whose Click is being handled or was handled last.
        Public Shared Property LastClicked() As SUMenu

        Public Property HelpContextID() As Integer Implements ISUMenu.HelpContextID

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            LastClicked = Me
            MyBase.OnClick(e)
        End Sub

        Public Overrides Property Text() As String Implements ISUMenu.Text
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

        Public Overrides Property Enabled() As Boolean Implements ISUMenu.Enabled
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
            End Set
        End Property

        Public Shadows Property Visible() As Boolean
            Get
                Return MyBase.Available
            End Get
            Set(ByVal value As Boolean)
                MyBase.Available = value
            End Set
        End Property

        Public Shadows Property Tag() As Object Implements ISUMenu.Tag
            Get
                Return MyBase.Tag
            End Get
            Set(ByVal value As Object)
                MyBase.Tag = value
            End Set
        End Property

        Public Shadows Property Name() As String Implements ISUMenu.Name
            Get
                Return MyBase.Name
            End Get
            Set(ByVal value As String)
                MyBase.Name = value
            End Set
        End Property
    End Class

    Public Class SUMainMenu
        Inherits MenuStrip
    End Class
End Namespace
