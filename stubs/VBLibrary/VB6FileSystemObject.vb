' Stands in for VBLibrary's Scripting.FileSystemObject wrapper (VB6FileSystemObject, VB6Folder,
' VB6File, VB6TextStream) over System.IO; paths in Windows form (backslashes, any letter case)
' are taken as the existing file or folder.
Imports System.IO
Imports System.Text

Namespace Global.VBLibrary

    Public Class VB6FileSystemObject

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Not String.IsNullOrEmpty(FolderSpec) AndAlso Directory.Exists(VB6Paths.Resolve(FolderSpec))
        End Function

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return Not String.IsNullOrEmpty(FileSpec) AndAlso File.Exists(VB6Paths.Resolve(FileSpec))
        End Function

        ''' <summary>Deletes the file; a read-only file only when Force is set, as FileSystemObject does.</summary>
        Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
            Dim path As String = VB6Paths.Resolve(FileSpec)
            If Force AndAlso File.Exists(path) Then File.SetAttributes(path, FileAttributes.Normal)
            ' File.Delete does nothing for a missing file and takes no wildcards, unlike
            ' FileSystemObject's DeleteFile, which fails when nothing matches and accepts
            ' wildcards in the last part of the path.
            File.Delete(path)
        End Sub

        Public Function GetFolder(ByVal FolderPath As String) As VB6Folder
            Dim path As String = VB6Paths.Resolve(FolderPath)
            If Not Directory.Exists(path) Then Throw New DirectoryNotFoundException("Path not found: " & FolderPath)
            Return New VB6Folder(path)
        End Function

        ''' <summary>Opens a text file; Format False writes the Windows ANSI code page (1252), True Unicode.</summary>
        Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As Scripting.IOMode = Scripting.IOMode.ForReading,
                                     Optional ByVal Create As Boolean = False,
                                     Optional ByVal Format As TriState = TriState.False) As VB6TextStream
            Dim path As String = VB6Paths.Resolve(FileName)
            If Not Create AndAlso Not File.Exists(path) Then Throw New FileNotFoundException("File not found", FileName)
            ' TristateUseDefault also gives code page 1252 here, where FileSystemObject uses the
            ' system default.
            Dim encoding As Encoding = If(Format = TriState.True, Encoding.Unicode, Encoding.GetEncoding(1252))
            Dim mode As FileMode = If(IOMode = Scripting.IOMode.ForAppending, FileMode.Append,
                                      If(IOMode = Scripting.IOMode.ForWriting, FileMode.Create, FileMode.Open))
            ' The stream is always write-only, even for ForReading, where FileSystemObject returns
            ' a TextStream that reads.
            Return New VB6TextStream(New StreamWriter(New FileStream(path, mode, FileAccess.Write), encoding))
        End Function

    End Class

    Public Class VB6Folder
        Private ReadOnly mPath As String

        Friend Sub New(ByVal path As String)
            mPath = path
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return mPath
            End Get
        End Property

        Public ReadOnly Property Files As List(Of VB6File)
            Get
                Return Directory.GetFiles(mPath).OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase).
                    Select(Function(f) New VB6File(f)).ToList()
            End Get
        End Property
    End Class

    Public Class VB6File
        Private ReadOnly mPath As String

        Friend Sub New(ByVal path As String)
            mPath = path
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return System.IO.Path.GetFileName(mPath)
            End Get
        End Property

        ''' <summary>The file's full path.</summary>
        Public ReadOnly Property Path As String
            Get
                Return mPath
            End Get
        End Property
    End Class

    ''' <summary>A text file opened for writing.</summary>
    Public Class VB6TextStream
        Private ReadOnly mWriter As StreamWriter

        Friend Sub New(ByVal writer As StreamWriter)
            mWriter = writer
        End Sub

        Public Sub Write(ByVal Text As String)
            mWriter.Write(Text)
        End Sub

        Public Sub Close()
            mWriter.Close()
        End Sub
    End Class

End Namespace
