' Stands in for VBLibrary.VB6WebBrowser, the VB6 WebBrowser control (an HTML engine): a plain
' stand-in that shows the text of the HTML written to its document (tags left out, line breaks
' kept), which is what the tool-tip window that holds it needs.
Imports System.Text.RegularExpressions

Namespace Global.VBLibrary

    Public Class VB6WebBrowser
        Inherits Control

        Private ReadOnly mView As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill,
                                                     .BorderStyle = System.Windows.Forms.BorderStyle.None,
                                                     .ScrollBars = ScrollBars.Vertical}
        Private ReadOnly mDocument As VB6HTMLDocument

        Public Sub New()
            Controls.Add(mView)
            mDocument = New VB6HTMLDocument(Me)
        End Sub

        Public Property RegisterAsDropTarget As Boolean
        Public Property Silent As Boolean

        ''' <summary>Starts a new, empty page (the only address the program opens is about:blank).</summary>
        Public Sub Navigate(ByVal URL As String)
            mDocument.Html = ""
            mView.Text = ""
        End Sub

        Public ReadOnly Property Document6 As VB6HTMLDocument
            Get
                Return mDocument
            End Get
        End Property

        Friend Sub ShowHtml(ByVal html As String)
            Dim text As String = Regex.Replace(html, "<(head|style|script)[^>]*>.*?</\1>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            text = Regex.Replace(text, "<br\s*/?>|</p>|</div>|</tr>", vbCrLf, RegexOptions.IgnoreCase)
            text = Regex.Replace(text, "<[^>]*>", "")
            mView.Text = System.Net.WebUtility.HtmlDecode(text).Trim()
        End Sub
    End Class

    ''' <summary>The document of a VB6WebBrowser: Write adds HTML to the page.</summary>
    Public Class VB6HTMLDocument
        Private ReadOnly mOwner As VB6WebBrowser
        Friend Html As String = ""

        Friend Sub New(ByVal owner As VB6WebBrowser)
            mOwner = owner
        End Sub

        Public Sub Write(ByVal Text As String)
            Html &= Text
            mOwner.ShowHtml(Html)
        End Sub
    End Class

End Namespace
