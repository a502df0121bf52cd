' Stands in for SUControls.SUMask / ISUMask: the edit field of the screens. A caption at the
' left, the text box (input shaped by Mask: digit/character templates such as "##/##/####" or
' "00.000.###/####-##", dates "DD/MM/YYYY", times "HH:MM", numbers "#,##0.00"), an optional small lookup button
' (HelpButton) that raises ButtonClick, and a Description shown at the right. KeyDown/KeyPress
' are raised VB6-style (ByRef KeyCode/Shift, KeyAscii; setting them to 0 swallows the key).
Namespace Global.SUControls
    Public Interface ISUMask
        Inherits ISUControl
        ReadOnly Property FormattedText() As String
        Property Description() As String
        Property Mask() As String
        Property MaxLength() As Integer
        Property Caption() As String
        Property HelpButton() As Boolean
        Property DataType() As SUMaskDataType
        Property Alignment() As SUMaskAlignment
        Sub Clear()
    End Interface

    Public Class SUMask
        Inherits VBLibrary.VB6UserControl
        Implements ISUMask, System.ComponentModel.ISupportInitialize

        Private WithEvents lblCaption As New Label
        Private WithEvents txt As New TextBox
        Private WithEvents btn As New Button
        Private lblDescription As New Label
        Private mMask As String = ""
        Private mDescriptionLength As Integer
        Private mHelpButton As Boolean

        Public Event ButtonClick As EventHandler
        Public Event Change As EventHandler
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Public Shadows Event KeyPress(ByRef KeyAscii As Short)

        Public Sub New()
            lblCaption.AutoSize = True
            lblCaption.TextAlign = ContentAlignment.MiddleLeft
            btn.Text = "..."
            btn.TabStop = False
            btn.Visible = False
            btn.CausesValidation = False
            lblDescription.AutoEllipsis = True
            lblDescription.TextAlign = ContentAlignment.MiddleLeft
            lblDescription.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            lblDescription.Visible = False
            Controls.AddRange(New Control() {lblCaption, txt, btn, lblDescription})
        End Sub

#Region "Properties"
        Public Property Caption() As String Implements ISUMask.Caption
            Get
                Return lblCaption.Text
            End Get
            Set(ByVal value As String)
                lblCaption.Text = value
                PerformLayout()
            End Set
        End Property

        ' A template's literals are left out (Val(msknrCNPJ.Text), Len(Text) + 1 = Len("00/0000"),
        ' mesanoSaldo = Text of "MM/YYYY"); a whole date "DD/MM/YYYY" keeps its separators
        ' (CDate(Text), Mid(Text, 4, 2)). FormattedText keeps them all.
        Public Overrides Property Text() As String
            Get
                If Not IsTemplate() OrElse (IsDateMask() AndAlso mMask.IndexOfAny("Dd".ToCharArray()) >= 0) Then Return txt.Text
                Dim t As String = Template()
                Return New String(txt.Text.Where(Function(c) IsSlot(c) OrElse t.IndexOf(c) < 0).ToArray())
            End Get
            Set(ByVal value As String)
                txt.Text = Shape(If(value, ""))
            End Set
        End Property

        ' The text as the mask formats it (dates as dd/mm/yyyy, numbers with their decimals).
        Public ReadOnly Property FormattedText() As String Implements ISUMask.FormattedText
            Get
                Return Shape(txt.Text)
            End Get
        End Property

        Public Property Description() As String Implements ISUMask.Description
            Get
                Return lblDescription.Text
            End Get
            Set(ByVal value As String)
                lblDescription.Text = If(value, "")
            End Set
        End Property

        ' Width of the description, in characters.
        Public Property DescriptionLength() As Integer
            Get
                Return mDescriptionLength
            End Get
            Set(ByVal value As Integer)
                mDescriptionLength = value
                lblDescription.Visible = value > 0
                PerformLayout()
            End Set
        End Property

        Public Property DescriptionSpace() As Integer

        Public Property HelpButton() As Boolean Implements ISUMask.HelpButton
            Get
                Return mHelpButton
            End Get
            Set(ByVal value As Boolean)
                mHelpButton = value
                btn.Visible = value
                PerformLayout()
            End Set
        End Property

        Public Property Mask() As String Implements ISUMask.Mask
            Get
                Return mMask
            End Get
            Set(ByVal value As String)
                mMask = If(value, "")
                If IsTemplate() Then txt.MaxLength = Template().Length
            End Set
        End Property

        Public Property MaxLength() As Integer Implements ISUMask.MaxLength
            Get
                Return txt.MaxLength
            End Get
            Set(ByVal value As Integer)
                If value > 0 Then txt.MaxLength = value
            End Set
        End Property

        Public Property MultiLine() As Boolean
            Get
                Return txt.Multiline
            End Get
            Set(ByVal value As Boolean)
                txt.Multiline = value
                txt.WordWrap = value
                PerformLayout()
            End Set
        End Property

        Public Property DataType() As SUMaskDataType Implements ISUMask.DataType

        Public Property Alignment() As SUMaskAlignment Implements ISUMask.Alignment
            Get
                Select Case txt.TextAlign
                    Case HorizontalAlignment.Right : Return CType(1, SUMaskAlignment)
                    Case HorizontalAlignment.Center : Return CType(2, SUMaskAlignment)
                    Case Else : Return CType(0, SUMaskAlignment)
                End Select
            End Get
            Set(ByVal value As SUMaskAlignment)
                Select Case CInt(value)
                    Case 1 : txt.TextAlign = HorizontalAlignment.Right
                    Case 2 : txt.TextAlign = HorizontalAlignment.Center
                    Case Else : txt.TextAlign = HorizontalAlignment.Left
                End Select
            End Set
        End Property

        Public Property Scrollbars() As SUMaskScrollbars
            Get
                Return CType(CInt(txt.ScrollBars), SUMaskScrollbars)
            End Get
            Set(ByVal value As SUMaskScrollbars)
                Dim v As Integer = CInt(value)
                txt.ScrollBars = If(v >= 0 AndAlso v <= 3, CType(v, ScrollBars), ScrollBars.None)
            End Set
        End Property

        Public Property StringCase() As SUMaskStringCase
            Get
                Select Case txt.CharacterCasing
                    Case CharacterCasing.Upper : Return CType(1, SUMaskStringCase)
                    Case CharacterCasing.Lower : Return CType(2, SUMaskStringCase)
                    Case Else : Return CType(0, SUMaskStringCase)
                End Select
            End Get
            Set(ByVal value As SUMaskStringCase)
                Select Case CInt(value)
                    Case 1 : txt.CharacterCasing = CharacterCasing.Upper
                    Case 2 : txt.CharacterCasing = CharacterCasing.Lower
                    Case Else : txt.CharacterCasing = CharacterCasing.Normal
                End Select
            End Set
        End Property

        Public Property Locked() As Boolean
            Get
                Return txt.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                txt.ReadOnly = value
            End Set
        End Property

        ' VB6 Locked.
        Public Property Locked6() As Boolean
            Get
                Return Locked
            End Get
            Set(ByVal value As Boolean)
                Locked = value
            End Set
        End Property

        Public ReadOnly Property hWnd() As Integer
            Get
                Return Handle.ToInt32()
            End Get
        End Property

        Public Property ConsiderNullAsZero() As Boolean
        Public Property ConsiderNumberAsString() As Boolean
        Public Property ThousandDelimiter() As Boolean
        Public Property RejectedCharacters() As String = ""
        Public Property Version() As Integer
        Public Property DisableCaptionDescription() As Boolean

#End Region

        ' Selects the whole text.
        Public Sub SelectAll()
            txt.SelectAll()
        End Sub

        ' VB6 SetFocus.
        Public Sub SetFocus()
            Focus()
        End Sub

        ' Empties the text and the description.
        Public Sub Clear() Implements ISUMask.Clear
            Text = ""
            Description = ""
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            PerformLayout()
        End Sub

#Region "Mask"
        ' A date or time template: "DD/MM/YYYY", "MM/YYYY", "YYYY", "HH:MM".
        Private Function IsDateMask() As Boolean
            Return mMask.IndexOfAny("DdMmYyHh".ToCharArray()) >= 0 AndAlso mMask.Trim("DdMmYyHh/-.: ".ToCharArray()) = ""
        End Function

        ' A number format: only #, 0, "," and "." with a comma ("#,##0.00", "#0,00"), or a single
        ' point followed by zeros ("0.00"). A code template such as "##.##.###" is not one.
        Private Function IsNumberMask() As Boolean
            If mMask.Trim("#0,.".ToCharArray()) <> "" Then Return False
            If mMask.Contains(",") Then Return True
            Dim p As Integer = mMask.IndexOf("."c)
            Return p >= 0 AndAlso p = mMask.LastIndexOf("."c) AndAlso p < mMask.Length - 1 AndAlso mMask.Substring(p + 1).Trim("0"c) = ""
        End Function

        ' A positional template (dates included): each # 0 9 is a digit, & A ? C any character.
        Private Function IsTemplate() As Boolean
            Return mMask <> "" AndAlso Not IsNumberMask()
        End Function

        Private Function Template() As String
            If IsDateMask() Then
                Return New String(mMask.Select(Function(c) If("DdMmYyHh".IndexOf(c) >= 0, "#"c, c)).ToArray())
            End If
            Return mMask
        End Function

        Private Shared Function IsSlot(ByVal c As Char) As Boolean
            Return "#09&AaC?".IndexOf(c) >= 0
        End Function

        Private Function Decimals() As Integer
            Dim p As Integer = mMask.LastIndexOfAny(",.".ToCharArray())
            If p < 0 Then Return 0
            Dim after As Integer = mMask.Length - p - 1
            If after = 3 AndAlso mMask.IndexOfAny(",.".ToCharArray()) = p AndAlso mMask(p) = ","c AndAlso mMask.Contains("#,#") Then Return 0
            Return after
        End Function

        ' Puts a text into the mask's shape: a number with its decimals, a date as dd/mm/yyyy.
        Private Function Shape(ByVal s As String) As String
            If s = "" Then Return s
            If IsNumberMask() Then
                Dim d As Double
                If Double.TryParse(s, d) Then
                    Return d.ToString(If(mMask.Contains("#,#") OrElse mMask.Contains("#.#"), "N", "F") & Decimals())
                End If
                Return s
            End If
            If IsDateMask() AndAlso s.Length > Template().Length Then
                Dim dt As Date
                If Date.TryParse(s, dt) Then Return dt.ToString(mMask.Replace("D", "d").Replace("Y", "y").Replace("m", "M"))
            End If
            ' Characters given without the template's literals go into its slots in order.
            If IsTemplate() Then
                Dim t As String = Template()
                Dim slots As Integer = t.Count(Function(c) IsSlot(c))
                If slots < t.Length AndAlso s.Length <= slots AndAlso Not s.Any(Function(c) Not IsSlot(c) AndAlso t.IndexOf(c) >= 0 AndAlso Not Char.IsLetterOrDigit(c)) Then
                    Dim sb As New System.Text.StringBuilder
                    Dim k As Integer = 0
                    For Each c As Char In t
                        If k >= s.Length Then Exit For
                        If IsSlot(c) Then sb.Append(s(k)) : k += 1 Else sb.Append(c)
                    Next
                    Return sb.ToString()
                End If
            End If
            Return s
        End Function

        ' Filters a typed character against the template and adds the literals that follow.
        Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt.KeyPress
            Dim KeyAscii As Short = CShort(AscW(e.KeyChar))
            RaiseEvent KeyPress(KeyAscii)
            If KeyAscii = 0 Then e.Handled = True : Return
            e.KeyChar = ChrW(KeyAscii)
            If Char.IsControl(e.KeyChar) Then Return
            If RejectedCharacters <> "" AndAlso RejectedCharacters.IndexOf(e.KeyChar) >= 0 Then e.Handled = True : Return
            If IsNumberMask() Then
                If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "-"c OrElse e.KeyChar = ","c OrElse e.KeyChar = "."c) Then e.Handled = True
                If e.KeyChar = "."c OrElse e.KeyChar = ","c Then
                    If Decimals() = 0 Then e.Handled = True Else e.KeyChar = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator(0)
                End If
                Return
            End If
            If Not IsTemplate() Then
                ' A number field without a mask takes digits, sign and separators only.
                If mMask = "" AndAlso CInt(DataType) = 1 AndAlso Not Char.IsDigit(e.KeyChar) AndAlso "-,.".IndexOf(e.KeyChar) < 0 Then e.Handled = True
                Return
            End If
            Dim t As String = Template()
            Dim pos As Integer = txt.SelectionStart
            If txt.SelectionLength = 0 AndAlso txt.TextLength >= t.Length Then e.Handled = True : Return
            While pos < t.Length AndAlso Not IsSlot(t(pos))
                pos += 1
            End While
            If pos >= t.Length Then e.Handled = True : Return
            If "#09".IndexOf(t(pos)) >= 0 AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True : Return
            ' Literals before the slot are written by the control.
            Dim lit As String = ""
            For i As Integer = txt.SelectionStart To pos - 1
                lit &= t(i)
            Next
            If lit <> "" Then
                txt.SelectedText = lit
            End If
        End Sub

        Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt.KeyDown
            Dim KeyCode As Short = CShort(e.KeyCode)
            Dim Shift As Short = SUVB6.ShiftMask(e.Modifiers)
            RaiseEvent KeyDown(KeyCode, Shift)
            If KeyCode = 0 Then e.Handled = True : e.SuppressKeyPress = True
        End Sub

        Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt.TextChanged
            If Not SUForm.Initializing Then RaiseEvent Change(Me, EventArgs.Empty)
        End Sub

        Private Sub txt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt.Leave
            If IsNumberMask() AndAlso txt.Text <> "" Then
                Dim s As String = Shape(txt.Text)
                If s <> txt.Text Then txt.Text = s
            End If
        End Sub

        Private Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn.Click
            txt.Focus()
            RaiseEvent ButtonClick(Me, EventArgs.Empty)
        End Sub
#End Region

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            txt.Focus()
        End Sub

        ' Enter/Leave are quiet while the form is being shown (see SUForm.Quiet).
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If Not SUForm.Quiet(Me) Then MyBase.OnEnter(e)
            If Not txt.Multiline Then txt.SelectAll()
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not SUForm.Quiet(Me) Then MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim h As Integer = ClientSize.Height
            Dim x As Integer = 0
            If lblCaption.Text <> "" Then
                lblCaption.SetBounds(0, 0, lblCaption.PreferredWidth, Math.Min(h, txt.PreferredHeight))
                x = lblCaption.PreferredWidth + 2
            End If
            Dim bw As Integer = If(mHelpButton, 18, 0)
            Dim dw As Integer = 0
            If mDescriptionLength > 0 Then dw = Math.Min(mDescriptionLength * TextRenderer.MeasureText("X", Font).Width, Math.Max(0, ClientSize.Width - x - bw - 24))
            Dim tw As Integer = Math.Max(20, ClientSize.Width - x - bw - dw - If(dw > 0, 2, 0))
            txt.SetBounds(x, 0, tw, If(txt.Multiline, h, txt.PreferredHeight))
            btn.SetBounds(x + tw, 0, bw, txt.Height)
            lblDescription.SetBounds(x + tw + bw + 2, 0, dw, txt.PreferredHeight)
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
