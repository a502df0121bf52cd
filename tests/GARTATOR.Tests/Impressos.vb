' The report a test has printed, read back from the printing stand-in's window; shared by the tests
' of the programs that print (linked into CMINFORM.Tests and CMMOVTO.Tests).
Imports System.Windows.Forms

Friend Module Impressos

    ''' <summary>
    ''' The lines of the report last shown (modSUPRINT's window over the RELATORIO_*.txt it wrote, or
    ''' the formatted document's over its DOCUMENTO_*.txt), each with its runs of blanks made one (with
    ''' parComoImpresso as printed, its trailing blanks cut); the window is closed. Empty when none is open.
    ''' </summary>
    Friend Function Relatorio(Optional parComoImpresso As Boolean = False) As List(Of String)
        Application.DoEvents()
        Dim locJanela As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Text.StartsWith("RELATORIO_") OrElse f.Text.StartsWith("DOCUMENTO_"))
        If locJanela Is Nothing Then Return New List(Of String)
        Dim locTexto As String = locJanela.Controls.OfType(Of TextBox)().First().Text
        locJanela.Close()
        Return locTexto.Split({vbCrLf}, StringSplitOptions.None).Select(Function(l) If(parComoImpresso, l.TrimEnd(), Text.RegularExpressions.Regex.Replace(l.Trim(), " {2,}", " "))).ToList()
    End Function

End Module
