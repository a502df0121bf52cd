Imports System.IO
Imports System.Windows.Forms
Imports SULibrary.modSULIB

''' <summary>
''' The reports' text: printing (modSUPRINT) and the report engines write each report to a text
''' file beside the program (RELATORIO_*.txt, DOCUMENTO_*.txt) and show it in a window. Texto runs
''' an action on the screens' thread and gives back the text of the report it wrote.
''' </summary>
Friend Module Relatorio

    ''' <summary>Runs parAcao (on the screens' thread) and returns the text of the report it wrote, "" when it wrote none; the report's window is closed.</summary>
    Public Function Texto(ByVal parAcao As Action) As String
        Dim locPasta As String = supCaminhoAplicacao()
        For Each locArquivo As String In Arquivos(locPasta)
            File.Delete(locArquivo)
        Next
        parAcao()
        Application.DoEvents()
        For Each locJanela As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If locJanela.Text.StartsWith("RELATORIO_") OrElse locJanela.Text.StartsWith("DOCUMENTO_") Then locJanela.Close()
        Next
        Dim locUltimo As String = Arquivos(locPasta).OrderBy(Function(a) File.GetLastWriteTimeUtc(a)).LastOrDefault()
        Return If(locUltimo Is Nothing, "", File.ReadAllText(locUltimo))
    End Function

    Private Function Arquivos(ByVal parPasta As String) As String()
        Return Directory.GetFiles(parPasta, "RELATORIO_*.txt").Concat(Directory.GetFiles(parPasta, "DOCUMENTO_*.txt")).ToArray()
    End Function

End Module
