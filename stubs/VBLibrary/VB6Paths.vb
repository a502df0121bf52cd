' Part of the VBLibrary stand-in: turns the Windows paths the code builds (backslashes, any
' letter case) into the path of the file or folder that exists on this machine, so VB6 file
' functions find "GARTATOR.INI" or "GartaTor.INI" alike.
Imports System.IO

Namespace Global.VBLibrary

    Friend Module VB6Paths

        ''' <summary>The path with this system's separators; each part that exists in another case is taken as it is on disk.</summary>
        Friend Function Resolve(ByVal path As String) As String
            If System.IO.Path.DirectorySeparatorChar = "\"c OrElse String.IsNullOrEmpty(path) Then Return path
            Dim p As String = path.Replace("\"c, "/"c)
            If File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim parts() As String = p.Split("/"c)
            Dim current As String = If(p.StartsWith("/"), "/", "")
            For Each part As String In parts
                If part = "" Then Continue For
                Dim candidate As String = If(current = "", part, System.IO.Path.Combine(current, part))
                Dim folder As String = If(current = "", ".", current)
                If Not File.Exists(candidate) AndAlso Not Directory.Exists(candidate) AndAlso Directory.Exists(folder) Then
                    For Each entry As String In Directory.GetFileSystemEntries(folder)
                        If String.Equals(System.IO.Path.GetFileName(entry), part, StringComparison.OrdinalIgnoreCase) Then
                            candidate = If(current = "", System.IO.Path.GetFileName(entry), entry)
                            Exit For
                        End If
                    Next
                End If
                current = candidate
            Next
            Return current
        End Function

    End Module

End Namespace
