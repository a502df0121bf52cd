' Stands in for SUControls.SUButtonBar / SUButtonBarButton / ISUButtonBar: the bar of action
' buttons at the top of each screen. A click on a button raises the bar's event of the same name
' (Grava, Limpa, Exclui, Imprime, Consulta), any other button raises OutrosEventos(its Text).
' Alt+AccessKey clicks a button. As the form's CancelButton, Esc closes the form.
Namespace Global.SUControls
    Public Interface ISUButtonBar
        Inherits ISUControl
        ReadOnly Property Buttons() As ISUButtonBarButtons
        ReadOnly Property Menu() As SUMenu
    End Interface

    ' The bar's buttons and a button as the controllers reach them (a bar without a window, as the
    ' web API's, gives its own).
    Public Interface ISUButtonBarButtons
        Default ReadOnly Property Item(ByVal key As String) As ISUButtonBarButton
    End Interface

    Public Interface ISUButtonBarButton
        Property Enabled() As Boolean
        Property Visible() As Boolean
        Property Tag() As Object
    End Interface

    Public Class SUButtonBarButton
        Inherits Button
        Implements ISUButtonBarButton

        Public Property AccessKey() As String = ""
        Public Property [Default]() As Boolean
        Public Property SeparatorAfter() As Boolean

        Public Property Picture() As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = &H201 Then TomaFoco() ' WM_LBUTTONDOWN
            MyBase.WndProc(m)
        End Sub

        ' Takes the focus as a pressed button does in .NET: the bar is the form's active control
        ' while the field left runs its Leave, and for a button that causes no validation (Limpa ...)
        ' the field is not checked (SULibrary's supValidaCampo), as VB6 raised no Validate for it.
        Friend Sub TomaFoco()
            Dim locForm As Form = FindForm()
            If locForm Is Nothing OrElse Not CanSelect Then Return
            SemValidacao = Not CausesValidation
            Try
                locForm.ActiveControl = Parent
            Finally
                SemValidacao = False
            End Try
        End Sub

        Friend Shared SemValidacao As Boolean

        Public Sub New()
            TextImageRelation = TextImageRelation.ImageAboveText
            FlatStyle = FlatStyle.Standard
            UseVisualStyleBackColor = True
        End Sub

        Private Property ISUButtonBarButton_Enabled() As Boolean Implements ISUButtonBarButton.Enabled
            Get
                Return Enabled
            End Get
            Set(ByVal value As Boolean)
                Enabled = value
            End Set
        End Property

        Private Property ISUButtonBarButton_Visible() As Boolean Implements ISUButtonBarButton.Visible
            Get
                Return Visible
            End Get
            Set(ByVal value As Boolean)
                Visible = value
            End Set
        End Property

        Private Property ISUButtonBarButton_Tag() As Object Implements ISUButtonBarButton.Tag
            Get
                Return Tag
            End Get
            Set(ByVal value As Object)
                Tag = value
            End Set
        End Property
    End Class

    ' The bar's buttons, by position (0-based) or by Text.
    Public Class SUButtonBarButtons
        Inherits System.Collections.ObjectModel.Collection(Of SUButtonBarButton)
        Implements ISUButtonBarButtons

        Private ReadOnly mBar As SUButtonBar

        Friend Sub New(ByVal bar As SUButtonBar)
            mBar = bar
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As SUButtonBarButton
            Get
                For Each b As SUButtonBarButton In Me
                    If String.Equals(b.Text, key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(b.Name, key, StringComparison.OrdinalIgnoreCase) Then Return b
                Next
                Throw New ArgumentException("Botão inexistente: " & key)
            End Get
        End Property

        Private ReadOnly Property ISUButtonBarButtons_Item(ByVal key As String) As ISUButtonBarButton Implements ISUButtonBarButtons.Item
            Get
                Return Item(key)
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SUButtonBarButton)
            MyBase.InsertItem(index, item)
            mBar.Attach(item)
        End Sub
    End Class

    Public Class SUButtonBar
        Inherits VBLibrary.VB6UserControl
        Implements ISUButtonBar, IButtonControl, System.ComponentModel.ISupportInitialize

        Private ReadOnly mButtons As SUButtonBarButtons

        Public Event Grava As EventHandler
        Public Event Limpa As EventHandler
        Public Event Exclui As EventHandler
        Public Event Imprime As EventHandler
        Public Event Consulta As EventHandler
        Public Event OutrosEventos(ByVal parEvento As String)

        Public Sub New()
            mButtons = New SUButtonBarButtons(Me)
        End Sub

        Public ReadOnly Property Buttons() As SUButtonBarButtons
            Get
                Return mButtons
            End Get
        End Property

        Private ReadOnly Property ISUButtonBar_Buttons() As ISUButtonBarButtons Implements ISUButtonBar.Buttons
            Get
                Return mButtons
            End Get
        End Property

        ' The menu entry the screen was opened from.
        Public ReadOnly Property Menu() As SUMenu Implements ISUButtonBar.Menu
            Get
                Dim f As SUForm = TryCast(FindForm(), SUForm)
                If f IsNot Nothing AndAlso f.Menu IsNot Nothing Then Return f.Menu
                Return SUMenu.LastClicked
            End Get
        End Property

        Public Property DialogResult() As DialogResult Implements IButtonControl.DialogResult
        ' Centres the bar's form: in its MDI parent's client area, else on the screen.
        Public Sub CenterForm()
            Dim f As Form = FindForm()
            If f Is Nothing Then Return
            Dim area As Rectangle
            If f.MdiParent IsNot Nothing Then
                Dim c As MdiClient = f.MdiParent.Controls.OfType(Of MdiClient)().FirstOrDefault()
                area = If(c IsNot Nothing, c.ClientRectangle, f.MdiParent.ClientRectangle)
            Else
                area = Screen.FromControl(f).WorkingArea
            End If
            f.Location = New Point(area.Left + Math.Max(0, (area.Width - f.Width) \ 2), area.Top + Math.Max(0, (area.Height - f.Height) \ 2))
        End Sub
        Public Property ClosingMessage() As Boolean = True

        Public ReadOnly Property hWnd() As Integer
            Get
                Return Handle.ToInt32()
            End Get
        End Property

        Friend Sub Attach(ByVal b As SUButtonBarButton)
            AddHandler b.Click, AddressOf ButtonClicked
            Controls.Add(b)
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim x As Integer = 2
            For Each b As SUButtonBarButton In mButtons
                If Me.Visible AndAlso Not b.Visible Then Continue For
                Dim w As Integer = Math.Max(56, TextRenderer.MeasureText(b.Text, Font).Width + 12)
                b.SetBounds(x, 2, w, Math.Max(20, ClientSize.Height - 4))
                x += w + If(b.SeparatorAfter, 8, 2)
            Next
        End Sub

        Private Sub ButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
            Dim b As SUButtonBarButton = DirectCast(sender, SUButtonBarButton)
            If Not b.Enabled Then Return
            ExecutaEvento(b.Text)
        End Sub

        ' Raises the bar's event of that name as a click on its button does (also used by
        ' SULibrary's supLimpaForm, while the form may not be shown yet).
        Friend Sub ExecutaEvento(ByVal parEvento As String)
            Dim locEvento As String = If(parEvento, "")
            Select Case locEvento.ToLowerInvariant()
                Case "grava" : RaiseEvent Grava(Me, EventArgs.Empty)
                Case "limpa" : RaiseEvent Limpa(Me, EventArgs.Empty)
                Case "exclui" : RaiseEvent Exclui(Me, EventArgs.Empty)
                Case "imprime" : RaiseEvent Imprime(Me, EventArgs.Empty)
                Case "consulta" : RaiseEvent Consulta(Me, EventArgs.Empty)
                Case Else : RaiseEvent OutrosEventos(locEvento)
            End Select
        End Sub

        ' Alt+AccessKey clicks the enabled visible button with that key.
        Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                For Each b As SUButtonBarButton In mButtons
                    If b.Enabled AndAlso b.Visible AndAlso Not String.IsNullOrEmpty(b.AccessKey) AndAlso
                       Char.ToUpperInvariant(b.AccessKey(0)) = Char.ToUpperInvariant(charCode) Then
                        b.TomaFoco()
                        b.Focus()
                        b.PerformClick()
                        Return True
                    End If
                Next
            End If
            Return MyBase.ProcessMnemonic(charCode)
        End Function

        Public Sub NotifyDefault(ByVal value As Boolean) Implements IButtonControl.NotifyDefault
        End Sub

        ' Esc on the form: close it.
        Public Sub PerformClick() Implements IButtonControl.PerformClick
            Dim f As Form = FindForm()
            If f IsNot Nothing Then f.Close()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            PerformLayout()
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
