Imports System.IO
Imports System.IO.Compression

' The zip files of the stored balance sheets (clrConsultaBalanceteDB compresses the report it
' saves, modFUNCOES.subArquivoDescompacta extracts it again); missing in the first commit, written
' from those callers over System.IO.Compression.

''' <summary>How clsZIP.Abre opens the file: 0 a new file to write, Leitura an existing one to read.</summary>
Public Enum enuModoAberturaZip
    Gravacao = 0
    Leitura = 1
End Enum

Public Class clsZIP

    Private glfArquivo As FileStream
    Private glfZip As ZipArchive

    Public Sub Abre(ByVal parArquivo As String, ByVal parModo As enuModoAberturaZip)
        If parModo = enuModoAberturaZip.Leitura Then
            glfArquivo = New FileStream(parArquivo, FileMode.Open, FileAccess.Read)
            glfZip = New ZipArchive(glfArquivo, ZipArchiveMode.Read)
        Else
            glfArquivo = New FileStream(parArquivo, FileMode.Create, FileAccess.ReadWrite)
            glfZip = New ZipArchive(glfArquivo, ZipArchiveMode.Create)
        End If
    End Sub

    ''' <summary>Adds file parArquivo under folder parPasta of the zip (by its name), compressed when parComprime.</summary>
    Public Sub Adiciona(ByVal parArquivo As String, ByVal parPasta As String, ByVal parComprime As Boolean)
        Dim locNome As String = Path.GetFileName(parArquivo)
        If Not String.IsNullOrEmpty(parPasta) Then locNome = parPasta.TrimEnd("\"c, "/"c) & "/" & locNome
        Dim locEntrada As ZipArchiveEntry = glfZip.CreateEntry(locNome, If(parComprime, CompressionLevel.Optimal, CompressionLevel.NoCompression))
        Using locDestino As Stream = locEntrada.Open(), locOrigem As New FileStream(parArquivo, FileMode.Open, FileAccess.Read)
            locOrigem.CopyTo(locDestino)
        End Using
    End Sub

    ''' <summary>Writes entry parOrigem (its name, the folder not counted) to file parDestino.</summary>
    Public Sub Extrai(ByVal parOrigem As String, ByVal parDestino As String)
        Dim locEntrada As ZipArchiveEntry = glfZip.Entries.FirstOrDefault(Function(e) String.Equals(e.Name, Path.GetFileName(parOrigem), StringComparison.OrdinalIgnoreCase))
        If locEntrada Is Nothing Then Throw New FileNotFoundException("Arquivo não encontrado no arquivo compactado: " & parOrigem)
        Using locOrigem As Stream = locEntrada.Open(), locDestino As New FileStream(parDestino, FileMode.Create, FileAccess.Write)
            locOrigem.CopyTo(locDestino)
        End Using
    End Sub

    Public Sub Fecha()
        If glfZip IsNot Nothing Then glfZip.Dispose()
        If glfArquivo IsNot Nothing Then glfArquivo.Dispose()
        glfZip = Nothing
        glfArquivo = Nothing
    End Sub

End Class
