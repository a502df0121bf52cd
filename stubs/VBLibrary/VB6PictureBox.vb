' Stands in for VBLibrary.VB6PictureBox: a Windows Forms PictureBox with the VB6 PictureBox
' members the converted forms call (AutoRedraw, Font* parts, VB6 BorderStyle, Move, Line,
' CurrentX/CurrentY, Print, TextWidth/TextHeight). Drawing goes onto a bitmap kept as the
' control's Image, so it stays (VB6 AutoRedraw). Coordinates are pixels.
Namespace Global.VBLibrary

    Public Class VB6PictureBox
        Inherits PictureBox

        Private mCanvas As Bitmap

        ''' <summary>VB6 AutoRedraw; drawing is always kept on the canvas bitmap.</summary>
        Public Property AutoRedraw As Boolean

        Public Property CurrentX As Single
        Public Property CurrentY As Single

        Public Shadows Property BorderStyle As VB6BorderStyleConstants
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None,
                          VB6BorderStyleConstants.vbBSNone, VB6BorderStyleConstants.vbFixedSingle)
            End Get
            Set(ByVal value As VB6BorderStyleConstants)
                MyBase.BorderStyle = If(value = VB6BorderStyleConstants.vbBSNone,
                                        System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property FontName As String
            Get
                Return Font.Name
            End Get
            Set(ByVal value As String)
                Font = New Font(value, Font.SizeInPoints, Font.Style)
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return Font.SizeInPoints
            End Get
            Set(ByVal value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style)
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return Font.Bold
            End Get
            Set(ByVal value As Boolean)
                Font = New Font(Font, If(value, Font.Style Or FontStyle.Bold, Font.Style And Not FontStyle.Bold))
            End Set
        End Property

        ''' <summary>VB6 Move: Left, and optionally Top, Width and Height (Single.MinValue, as the upgraded code passes it, keeps the size).</summary>
        Public Sub Move(ByVal Left As Single, Optional ByVal Top As Object = Nothing,
                        Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing)
            SetBounds(CInt(Left), If(Top Is Nothing, Me.Top, CInt(Top)),
                      If(Width Is Nothing OrElse Width = Single.MinValue, Me.Width, CInt(Width)), If(Height Is Nothing OrElse Height = Single.MinValue, Me.Height, CInt(Height)))
        End Sub

        Public Function TextWidth(ByVal Text As String) As Single
            Return TextRenderer.MeasureText(Text, Font, Size.Empty, TextFormatFlags.NoPadding).Width
        End Function

        Public Function TextHeight(ByVal Text As String) As Single
            Return TextRenderer.MeasureText(Text, Font, Size.Empty, TextFormatFlags.NoPadding).Height
        End Function

        ''' <summary>
        ''' VB6 Line (x1, y1)-(x2, y2), color [, BF]: a line, or a box filled with the colour when
        ''' options holds BoxFilled. The colour is a Color or a VB6 (OLE) colour number.
        ''' </summary>
        Public Sub Line(ByVal options As VBRUN.GraphicsOptions, ByVal x1 As Single, ByVal y1 As Single,
                        ByVal x2 As Single, ByVal y2 As Single, ByVal color As Object)
            Dim c As Color = If(TypeOf color Is Color, DirectCast(color, Color), ColorTranslator.FromOle(CInt(color)))
            Using g As Graphics = Graphics.FromImage(Canvas())
                If (options And VBRUN.GraphicsOptions.BoxFilled) <> 0 Then
                    Using b As New SolidBrush(c)
                        g.FillRectangle(b, Math.Min(x1, x2), Math.Min(y1, y2), Math.Abs(x2 - x1) + 1, Math.Abs(y2 - y1) + 1)
                    End Using
                Else
                    Using p As New Pen(c)
                        g.DrawLine(p, x1, y1, x2, y2)
                    End Using
                End If
            End Using
            CurrentX = x2
            CurrentY = y2
            Invalidate()
        End Sub

        ''' <summary>VB6 Print: writes the values at CurrentX/CurrentY, then goes to the next line.</summary>
        Public Sub PrintLine(ByVal ParamArray values() As Object)
            Dim text As New System.Text.StringBuilder
            For Each v As Object In values
                ' VB6 prints numbers with a place for the sign before them.
                text.Append(If(v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumeric(v), Str(v) & " ", CStr(v)))
            Next
            Using g As Graphics = Graphics.FromImage(Canvas())
                TextRenderer.DrawText(g, text.ToString(), Font, New Point(CInt(CurrentX), CInt(CurrentY)), ForeColor, TextFormatFlags.NoPadding)
            End Using
            CurrentX = 0
            CurrentY += TextHeight("A")
            Invalidate()
        End Sub

        ''' <summary>The drawing surface, as large as the control; what was drawn stays when it grows.</summary>
        Private Function Canvas() As Bitmap
            Dim w As Integer = Math.Max(1, ClientSize.Width), h As Integer = Math.Max(1, ClientSize.Height)
            If mCanvas Is Nothing OrElse mCanvas.Width <> w OrElse mCanvas.Height <> h Then
                Dim old As Bitmap = mCanvas
                mCanvas = New Bitmap(w, h)
                If old IsNot Nothing Then
                    Using g As Graphics = Graphics.FromImage(mCanvas)
                        g.DrawImage(old, 0, 0)
                    End Using
                End If
                Image = mCanvas
                If old IsNot Nothing Then old.Dispose()
            End If
            Return mCanvas
        End Function

    End Class

End Namespace
