' Stands in for SUControls.SUSSTab / SUTab / ISUSSTab (a VB6 SSTab: tab control whose Tab is the
' selected page and whose Click(PreviousTab) is raised when the page changes; TabCaption,
' TabVisible and TabEnabled per page) and SUTabAssist (a marker placed last on a page: when the
' focus reaches it, the tab control named by TabObject moves on to the page after TabPage).
Namespace Global.SUControls
    Public Interface ISUSSTab
        Inherits ISUControl
        Property Tab() As Short
        Property TabVisible(ByVal Index As Integer) As Boolean
        Property TabEnabled(ByVal Index As Integer) As Boolean
        Property TabCaption(ByVal Index As Integer) As String
    End Interface

    Public Class SUSSTab
        Inherits TabControl
        Implements ISUSSTab, System.ComponentModel.ISupportInitialize

        Private ReadOnly mPages As New List(Of TabPage)
        Private ReadOnly mDisabled As New HashSet(Of TabPage)
        Private mPrevious As Integer
        Private mSettingVisible As Boolean

        Public Shadows Event Click(ByRef PreviousTab As Short)

        Public Property TabMaxWidth() As Single
        Public Property TabCaptionAlignment() As StringAlignment
        Public Property HelpContextID() As Integer

        ' All pages in design order, shown or hidden.
        Private Function Pages() As List(Of TabPage)
            For Each p As TabPage In TabPages
                If Not mPages.Contains(p) Then mPages.Add(p)
            Next
            Return mPages
        End Function

        Public Property Tab() As Short Implements ISUSSTab.Tab
            Get
                If SelectedTab Is Nothing Then Return 0
                Return CShort(Pages().IndexOf(SelectedTab))
            End Get
            Set(ByVal value As Short)
                If value >= 0 AndAlso value < Pages().Count AndAlso TabPages.Contains(mPages(value)) Then SelectedTab = mPages(value)
            End Set
        End Property

        Public Property TabCaption(ByVal Index As Integer) As String Implements ISUSSTab.TabCaption
            Get
                Return Pages()(Index).Text
            End Get
            Set(ByVal value As String)
                Pages()(Index).Text = value
            End Set
        End Property

        Public Property TabVisible(ByVal Index As Integer) As Boolean Implements ISUSSTab.TabVisible
            Get
                Return TabPages.Contains(Pages()(Index))
            End Get
            Set(ByVal value As Boolean)
                Dim p As TabPage = Pages()(Index)
                If value = TabPages.Contains(p) Then Return
                mSettingVisible = True
                Try
                    If value Then
                        Dim pos As Integer = 0
                        For i As Integer = 0 To Index - 1
                            If TabPages.Contains(mPages(i)) Then pos += 1
                        Next
                        TabPages.Insert(pos, p)
                    Else
                        TabPages.Remove(p)
                    End If
                Finally
                    mSettingVisible = False
                End Try
            End Set
        End Property

        Public Property TabEnabled(ByVal Index As Integer) As Boolean Implements ISUSSTab.TabEnabled
            Get
                Return Not mDisabled.Contains(Pages()(Index))
            End Get
            Set(ByVal value As Boolean)
                Dim p As TabPage = Pages()(Index)
                If value Then mDisabled.Remove(p) Else mDisabled.Add(p)
                p.Enabled = value
            End Set
        End Property

        Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
            MyBase.OnSelecting(e)
            If e.TabPage IsNot Nothing AndAlso mDisabled.Contains(e.TabPage) AndAlso Not mSettingVisible Then e.Cancel = True
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim previous As Short = CShort(mPrevious)
            mPrevious = Tab
            If Not mSettingVisible AndAlso Not SUForm.Initializing Then RaiseEvent Click(previous)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Pages()
            mPrevious = Tab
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

    Public Class SUTab
        Inherits SUSSTab
    End Class

    Public Class SUTabAssist
        Inherits Control

        Public Property TabObject() As String = ""
        Public Property TabPage() As Short

        Public Sub New()
            SetStyle(ControlStyles.Selectable, True)
            TabStop = True
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            Dim f As Form = FindForm()
            If f Is Nothing Then Return
            Dim found() As Control = f.Controls.Find(TabObject, True)
            Dim t As SUSSTab = If(found.Length > 0, TryCast(found(0), SUSSTab), Nothing)
            If t Is Nothing OrElse t.TabPages.Count = 0 Then Return
            t.Tab = CShort((TabPage + 1) Mod t.TabPages.Count)
            If t.SelectedTab IsNot Nothing Then t.SelectedTab.SelectNextControl(t.SelectedTab, True, True, True, True)
        End Sub
    End Class
End Namespace
