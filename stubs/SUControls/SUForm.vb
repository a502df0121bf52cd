' Stands in for SUControls.SUForm: the base of every screen. A Windows Form with the VB6-style
' surface the forms were written against: InitializeComponents (for a form the designer did not
' make, called by the constructor), ObjectIsInitializing,
' VB6 properties (BorderStyle, MaxButton, MDIChild, HelpContextID ...), Show(modal, owner),
' the Unload(Cancel) event and VB6 key/mouse events, and the Form_<Event> subs of a form
' (Form_Load, Form_Paint, Form_Unload ...) called by name when the form does not wire them itself.
Imports System.Reflection

Namespace Global.SUControls
    Public Class SUForm
        Inherits VBLibrary.VB6Form
        Implements ISUForm, SULibrary.ISUFormControlador

        Private mWired As New List(Of [Delegate])
        Private mInitialized As Boolean
        Private mObjectIsInitializing As Boolean
        Private mBorderStyle As Integer = 2
        Private mMDIChild As Boolean
        Private mModal As Boolean

        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Public Shadows Event KeyPress(ByRef KeyAscii As Short)
        Public Shadows Event MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
        Public Event Unload(ByRef Cancel As Short)
        Public Event FormLoad As EventHandler

        ' While a form's designer part runs (InitializeComponent/InitializeComponents on the call
        ' stack), the controls raise no VB6 events (Click, Change ...) for the values it sets, as
        ' VB6 raises none for design-time values.
        Friend Shared ReadOnly Property Initializing() As Boolean
            Get
                For Each f As StackFrame In If(New StackTrace(1, False).GetFrames(), New StackFrame() {})
                    Dim m As MethodBase = f.GetMethod()
                    If m IsNot Nothing AndAlso (m.Name = "InitializeComponent" OrElse m.Name = "InitializeComponents") Then Return True
                Next
                Return False
            End Get
        End Property

        ' A designer-made form (<DesignerGenerated>) builds itself: its constructor, written or made
        ' by the compiler, calls InitializeComponent(s). Any other form is built here.
        Public Sub New()
            MyBase.New()
            If Me.GetType().IsDefined(GetType(CompilerServices.DesignerGeneratedAttribute), False) Then Return
            Try
                InitializeComponents()
            Finally
                If mObjectIsInitializing Then ObjectIsInitializing = False
            End Try
        End Sub

        ' From showing until the first Form_Paint has run (or, for a form that gets no paint, until
        ' the messages after its Shown are done), the controls' Enter/Leave stay quiet: Mono
        ' activates an MDI child's first field before the form has loaded and painted.
        Private mQuiet As Boolean

        Private Sub EndQuiet(ByVal sender As Object, ByVal e As EventArgs)
            RemoveHandler Application.Idle, AddressOf EndQuiet
            If mQuiet Then mQuiet = False : EnterFocused()
        End Sub

        ' When the quiet ends, the field that holds the focus gets its Enter, as VB6 gives the first
        ' field its GotFocus once the form is shown.
        Private Sub EnterFocused()
            Dim c As Control = ActiveControl
            If c IsNot Nothing AndAlso c.ContainsFocus AndAlso Not mClosed Then
                GetType(Control).GetMethod("OnEnter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
            End If
        End Sub

        Friend Shared Function Quiet(ByVal c As Control) As Boolean
            Dim f As SUForm = TryCast(c.FindForm(), SUForm)
            Return f IsNot Nothing AndAlso (f.mQuiet OrElse f.mClosed)
        End Function

        ' Once closed, the controls' Enter/Leave stay quiet too: Mono moves the focus out of a closed
        ' MDI child before disposing it, and VB6 raises no LostFocus on Unload.
        Private mClosed As Boolean

        Protected Overrides Sub OnClosed(ByVal e As EventArgs)
            mClosed = True
            MyBase.OnClosed(e)
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            mClosed = True
            MyBase.OnFormClosed(e)
        End Sub

        ' Overridden by each form's designer part to build its controls.
        Protected Overridable Sub InitializeComponents()
        End Sub

        ' Set True/False around InitializeComponent by the designer part. A second initialization
        ' (a form that calls InitializeComponents again from its own constructor) starts from an
        ' empty form instead of stacking a second set of controls.
        Public Property ObjectIsInitializing() As Boolean
            Get
                Return mObjectIsInitializing
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso mInitialized Then
                    For Each c As Control In Controls.Cast(Of Control)().ToList()
                        If Not TypeOf c Is MdiClient Then Controls.Remove(c) : c.Dispose()
                    Next
                End If
                If Not value Then mInitialized = True
                mObjectIsInitializing = value
            End Set
        End Property

        Public Property HelpContextID() As Integer Implements ISUForm.HelpContextID

        ' The form's tool tips (the designer parts call Me.ToolTip1.SetToolTip without declaring it).
        Public ReadOnly Property ToolTip1() As New ToolTip

        Public Property AutoRedraw() As Boolean
        Public Property FillStyle() As Integer

        ' VB6 ScaleWidth/ScaleHeight: a scale the form sets, else its inner size in pixels (for an
        ' MDI form, its client area).
        Public Property ScaleWidth() As Single
            Get
                If mScaleWidth > 0 Then Return mScaleWidth
                Dim c As MdiClient = Controls.OfType(Of MdiClient)().FirstOrDefault()
                Return If(c IsNot Nothing, c.ClientSize.Width, ClientSize.Width)
            End Get
            Set(ByVal value As Single)
                mScaleWidth = value
            End Set
        End Property

        Public Property ScaleHeight() As Single
            Get
                If mScaleHeight > 0 Then Return mScaleHeight
                Dim c As MdiClient = Controls.OfType(Of MdiClient)().FirstOrDefault()
                Return If(c IsNot Nothing, c.ClientSize.Height, ClientSize.Height)
            End Get
            Set(ByVal value As Single)
                mScaleHeight = value
            End Set
        End Property
        Private mScaleWidth, mScaleHeight As Single

        ' Window handle of the window that called this screen.
        Public Property HwndPai() As Integer Implements SULibrary.ISUFormControlador.HwndPai

        ' The menu entry of the screen: the entry of an MDI form's menu with the screen's
        ' HelpContextID, else the entry last clicked before the screen loaded.
        Public Shadows Property Menu() As SUMenu
            Get
                If mMenu IsNot Nothing Then Return mMenu
                If HelpContextID <> 0 Then
                    For Each f As Form In Application.OpenForms
                        If Not f.IsMdiContainer Then Continue For
                        For Each strip As ToolStrip In f.Controls.OfType(Of ToolStrip)()
                            Dim m As SUMenu = FindMenu(strip.Items)
                            If m IsNot Nothing Then Return m
                        Next
                    Next
                End If
                Return mLoadMenu
            End Get
            Set(ByVal value As SUMenu)
                mMenu = value
            End Set
        End Property
        Private mMenu As SUMenu
        Private mLoadMenu As SUMenu

        Private Function FindMenu(ByVal items As ToolStripItemCollection) As SUMenu
            For Each item As ToolStripItem In items
                Dim m As SUMenu = TryCast(item, SUMenu)
                If m IsNot Nothing AndAlso m.HelpContextID = HelpContextID Then Return m
                Dim dd As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
                If dd IsNot Nothing Then
                    m = FindMenu(dd.DropDownItems)
                    If m IsNot Nothing Then Return m
                End If
            Next
            Return Nothing
        End Function

        Private ReadOnly Property ISUForm_ActiveControl6() As Control Implements ISUForm.ActiveControl6
            Get
                Return ActiveControl6
            End Get
        End Property

        Private Sub ISUForm_Close() Implements ISUForm.Close
            Close()
        End Sub

        Private Sub ISUForm_Refresh() Implements ISUForm.Refresh
            Refresh()
        End Sub

        ' VB6 BorderStyle: 0 none, 1 fixed single, 2 sizable, 3 fixed dialog, 4 fixed tool window,
        ' 5 sizable tool window.
        Public Shadows Property BorderStyle() As Integer
            Get
                Return mBorderStyle
            End Get
            Set(ByVal value As Integer)
                mBorderStyle = value
                Select Case value
                    Case 0 : FormBorderStyle = FormBorderStyle.None
                    Case 1 : FormBorderStyle = FormBorderStyle.FixedSingle
                    Case 3 : FormBorderStyle = FormBorderStyle.FixedDialog
                    Case 4 : FormBorderStyle = FormBorderStyle.FixedToolWindow
                    Case 5 : FormBorderStyle = FormBorderStyle.SizableToolWindow
                    Case Else : FormBorderStyle = FormBorderStyle.Sizable
                End Select
            End Set
        End Property

        Public Property MaxButton() As Boolean
            Get
                Return MaximizeBox
            End Get
            Set(ByVal value As Boolean)
                MaximizeBox = value
            End Set
        End Property

        Public Property MinButton() As Boolean
            Get
                Return MinimizeBox
            End Get
            Set(ByVal value As Boolean)
                MinimizeBox = value
            End Set
        End Property

        ' A child of the application's MDI form when shown modeless.
        Public Property MDIChild() As Boolean
            Get
                Return mMDIChild
            End Get
            Set(ByVal value As Boolean)
                mMDIChild = value
            End Set
        End Property

        ' VB6 StartUpPosition: 0 manual, 1 centre owner, 2 centre screen, 3 windows default.
        Public Property StartUpPosition() As Integer
            Get
                Select Case StartPosition
                    Case FormStartPosition.Manual : Return 0
                    Case FormStartPosition.CenterParent : Return 1
                    Case FormStartPosition.CenterScreen : Return 2
                    Case Else : Return 3
                End Select
            End Get
            Set(ByVal value As Integer)
                Select Case value
                    Case 0 : StartPosition = FormStartPosition.Manual
                    Case 1 : StartPosition = FormStartPosition.CenterParent
                    Case 2 : StartPosition = FormStartPosition.CenterScreen
                    Case Else : StartPosition = FormStartPosition.WindowsDefaultLocation
                End Select
            End Set
        End Property

        ' VB6 Show: Modal 1 shows the form modally, 0 modeless.
        Public Overrides Sub Show(ByVal Modal As Integer, Optional ByVal OwnerForm As Object = Nothing)
            If Modal <> 0 Then
                ShowDialog(TryCast(OwnerForm, IWin32Window))
            Else
                If TypeOf OwnerForm Is Form AndAlso Not mMDIChild Then Owner = DirectCast(OwnerForm, Form)
                Show()
            End If
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            Return ShowDialog(Nothing)
        End Function

        Public Shadows Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
            mModal = True
            Try
                If owner Is Nothing Then Return MyBase.ShowDialog()
                Return MyBase.ShowDialog(owner)
            Finally
                mModal = False
            End Try
        End Function

        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            If value AndAlso mMDIChild AndAlso Not mModal AndAlso Not Modal AndAlso MdiParent Is Nothing AndAlso Not IsMdiContainer Then
                For Each f As Form In Application.OpenForms
                    If f.IsMdiContainer AndAlso f IsNot Me Then MdiParent = f : Exit For
                Next
            End If
            If value AndAlso Not mPainted Then mQuiet = True
            If value AndAlso Not IsDisposed Then mClosed = False
            Try
                MyBase.SetVisibleCore(value)
            Catch ex As NullReferenceException When IsDisposed
                ' A form that closed itself in its Load (VB6 Unload Me): Mono's MDI code trips on it.
            End Try
        End Sub

        ' A closed form keeps its bounds until shown again (its Form_Load may still set them after
        ' closing it).
        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            If mClosed Then Return
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            Try
                MyBase.WndProc(m)
            Catch ex As NullReferenceException When IsDisposed
                ' As above, when the showing goes on through the window's messages.
            End Try
        End Sub

#Region "Events recorded so that Form_<Event> subs wired with Handles are not called twice"
        Public Shadows Custom Event Load As EventHandler
            AddHandler(ByVal value As EventHandler)
                mWired.Add(value) : AddHandler MyBase.Load, value
            End AddHandler
            RemoveHandler(ByVal value As EventHandler)
                mWired.Remove(value) : RemoveHandler MyBase.Load, value
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            End RaiseEvent
        End Event

        Public Shadows Custom Event Paint As PaintEventHandler
            AddHandler(ByVal value As PaintEventHandler)
                mWired.Add(value) : AddHandler MyBase.Paint, value
            End AddHandler
            RemoveHandler(ByVal value As PaintEventHandler)
                mWired.Remove(value) : RemoveHandler MyBase.Paint, value
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As PaintEventArgs)
            End RaiseEvent
        End Event

        Public Shadows Custom Event Shown As EventHandler
            AddHandler(ByVal value As EventHandler)
                mWired.Add(value) : AddHandler MyBase.Shown, value
            End AddHandler
            RemoveHandler(ByVal value As EventHandler)
                mWired.Remove(value) : RemoveHandler MyBase.Shown, value
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            End RaiseEvent
        End Event

        Public Shadows Custom Event Leave As EventHandler
            AddHandler(ByVal value As EventHandler)
                mWired.Add(value) : AddHandler MyBase.Leave, value
            End AddHandler
            RemoveHandler(ByVal value As EventHandler)
                mWired.Remove(value) : RemoveHandler MyBase.Leave, value
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            End RaiseEvent
        End Event
#End Region

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            mLoadMenu = SUMenu.LastClicked
            MyBase.OnLoad(e)
            CallFormSub("Form_Load")
            RaiseEvent FormLoad(Me, e)
        End Sub

        Private mPainted As Boolean
        Private mInPaint As Boolean

        ' Paint handlers and Form_Paint are not entered again while they run (Mono may paint inside
        ' them, VB6 never does); a paint asked for meanwhile is done once they have finished.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If mInPaint Then mRepaint = True : Return
            mInPaint = True
            Try
                MyBase.OnPaint(e)
                CallFormSub("Form_Paint")
            Finally
                mInPaint = False
                mPainted = True
                If mQuiet Then mQuiet = False : EnterFocused()
            End Try
            If mRepaint Then mRepaint = False : Invalidate()
        End Sub
        Private mRepaint As Boolean

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            If mQuiet Then AddHandler Application.Idle, AddressOf EndQuiet
            MyBase.OnShown(e)
            CallFormSub("Form_Shown", Me, e)
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If mInitialized Then CallFormSub("Form_Resize")
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)
            CallFormSub("Form_Leave")
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If e.Cancel Then Return
            Dim Cancel As Short = 0
            RaiseEvent Unload(Cancel)
            Dim args() As Object = {Cancel}
            If CallFormSub("Form_Unload", args) Then Cancel = CShort(args(0))
            e.Cancel = (Cancel <> 0)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim KeyCode As Short = CShort(e.KeyCode)
            Dim Shift As Short = SUVB6.ShiftMask(e.Modifiers)
            RaiseEvent KeyDown(KeyCode, Shift)
            Dim args() As Object = {KeyCode, Shift}
            If CallFormSub("Form_KeyDown", args) Then KeyCode = CShort(args(0))
            If KeyCode = 0 Then e.Handled = True : e.SuppressKeyPress = True
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim KeyAscii As Short = CShort(AscW(e.KeyChar))
            RaiseEvent KeyPress(KeyAscii)
            Dim args() As Object = {KeyAscii}
            If CallFormSub("Form_KeyPress", args) Then KeyAscii = CShort(args(0))
            If KeyAscii = 0 Then
                e.Handled = True
            ElseIf KeyAscii <> AscW(e.KeyChar) Then
                e.KeyChar = ChrW(KeyAscii)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim Button As Short = SUVB6.ButtonMask(e.Button)
            Dim Shift As Short = SUVB6.ShiftMask(Control.ModifierKeys)
            Dim x As Single = e.X, y As Single = e.Y
            RaiseEvent MouseMove(Button, Shift, x, y)
            CallFormSub("Form_MouseMove", Button, Shift, x, y)
        End Sub

        ' Calls the form's own sub of that name (private ones too) unless a Handles clause already
        ' wired it to one of the events above. ByRef arguments come back in args.
        Private Function CallFormSub(ByVal name As String, ByVal ParamArray args() As Object) As Boolean
            Dim m As MethodInfo = Nothing
            For Each mi As MethodInfo In Me.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                If String.Equals(mi.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso mi.GetParameters().Length = args.Length Then m = mi : Exit For
            Next
            If m Is Nothing OrElse IsWired(m) Then Return False
            Try
                m.Invoke(Me, args)
            Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                ' The sub's own exception goes on as if the sub had been called directly.
                Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
            Return True
        End Function

        Private Function IsWired(ByVal m As MethodInfo) As Boolean
            Dim own() As [Delegate] = {UnloadEvent, KeyDownEvent, KeyPressEvent, MouseMoveEvent, FormLoadEvent}
            For Each d As [Delegate] In mWired.Concat(own.Where(Function(x) x IsNot Nothing))
                For Each h As [Delegate] In d.GetInvocationList()
                    If h.Method = m OrElse CallsMethod(h.Method, m) Then Return True
                Next
            Next
            Return False
        End Function

        ' A handler whose parameters differ from the event's is reached through a small
        ' compiler-made stub; look into the stub's IL for a call to the method.
        Private Shared Function CallsMethod(ByVal stub As MethodInfo, ByVal target As MethodInfo) As Boolean
            Dim body As MethodBody = stub.GetMethodBody()
            If body Is Nothing Then Return False
            Dim il() As Byte = body.GetILAsByteArray()
            For i As Integer = 0 To il.Length - 5
                If il(i) = &H28 OrElse il(i) = &H6F Then
                    Try
                        Dim mb As MethodBase = stub.Module.ResolveMethod(BitConverter.ToInt32(il, i + 1))
                        If mb = target OrElse (mb.Name = target.Name AndAlso mb.DeclaringType = target.DeclaringType) Then Return True
                    Catch ex As Exception
                    End Try
                End If
            Next
            Return False
        End Function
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
