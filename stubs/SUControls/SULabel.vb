' Stands in for SUControls.SULabel / ISULabel: a label with the VB6 properties the screens set
' (Caption, BackStyle, BorderStyle, Appearance) and the VB6 Change and MouseMove events.
Namespace Global.SUControls
    Public Interface ISULabel
        Inherits ISUControl
        Property Caption() As String
    End Interface

    Public Class SULabel
        Inherits Label
        Implements ISULabel, System.ComponentModel.ISupportInitialize

        Public Event Change As EventHandler
        Public Shadows Event MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)

        Public Property Caption() As String Implements ISULabel.Caption
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ' VB6 BackStyle: 0 transparent, 1 opaque.
        Public Property BackStyle() As Integer
            Get
                Return If(BackColor = Color.Transparent, 0, 1)
            End Get
            Set(ByVal value As Integer)
                If value = 0 Then BackColor = Color.Transparent
            End Set
        End Property

        ' VB6 BorderStyle: 0 none, 1 fixed single.
        Public Shadows Property BorderStyle() As Integer
            Get
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, 0, 1)
            End Get
            Set(ByVal value As Integer)
                MyBase.BorderStyle = If(value = 0, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property Appearance() As Integer

        Public Property FontSize() As Single
            Get
                Return Font.SizeInPoints
            End Get
            Set(ByVal value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style)
            End Set
        End Property

        ' VB6 Move: new position and, when given, size (Single.MinValue, as the upgraded code passes it, keeps it).
        Public Shadows Sub Move(ByVal Left As Single, Optional ByVal Top As Object = Nothing,
                                Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing)
            SetBounds(CInt(Left), If(Top Is Nothing, Me.Top, CInt(Top)),
                      If(Width Is Nothing OrElse Width = Single.MinValue, Me.Width, CInt(Width)), If(Height Is Nothing OrElse Height = Single.MinValue, Me.Height, CInt(Height)))
        End Sub

        ' VB6 ZOrder: 0 brings the label to the front, 1 sends it to the back.
        Public Sub ZOrder(Optional ByVal Position As Integer = 0)
            If Position = 0 Then BringToFront() Else SendToBack()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not SUForm.Initializing Then RaiseEvent Change(Me, e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim b As Short = SUVB6.ButtonMask(e.Button), s As Short = SUVB6.ShiftMask(Control.ModifierKeys)
            Dim x As Single = e.X, y As Single = e.Y
            RaiseEvent MouseMove(b, s, x, y)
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

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
