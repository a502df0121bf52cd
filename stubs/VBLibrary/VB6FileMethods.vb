' Stands in for VBLibrary.VB6FileMethods: VB6 file statements (Open, Close, Print #, Put #,
' Line Input #, EOF, FreeFile) handed on to Microsoft.VisualBasic.FileSystem; the file name is taken
' as the existing file whatever its letter case, with Windows backslashes allowed.
Namespace Global.VBLibrary

    Public Module VB6FileMethods

        Public Sub FileOpen6(ByVal FileNumber As Integer, ByVal FileName As String, ByVal Mode As OpenMode,
                             Optional ByVal Access As OpenAccess = OpenAccess.Default,
                             Optional ByVal Share As OpenShare = OpenShare.Default,
                             Optional ByVal RecordLength As Integer = -1)
            FileOpen(FileNumber, VB6Paths.Resolve(FileName), Mode, Access, Share, RecordLength)
        End Sub

        Public Sub FileClose6(ByVal ParamArray FileNumbers() As Integer)
            FileClose(FileNumbers)
        End Sub

        ''' <summary>VB6 Print #n, items: the items (TAB() and SPC() allowed) and a line end.</summary>
        Public Sub FilePrintLine6(ByVal FileNumber As Integer, ByVal ParamArray Output() As Object)
            PrintLine(FileNumber, Output)
        End Sub

        ''' <summary>VB6 Put #n, , array in Binary mode: the array's data, with no descriptor.</summary>
        Public Sub FilePut6(ByVal FileNumber As Integer, ByVal Value As Array)
            FilePut(FileNumber, Value, -1, False, False)
        End Sub

        Public Function FileLineInput6(ByVal FileNumber As Integer) As String
            Return LineInput(FileNumber)
        End Function

        Public Function EOF6(ByVal FileNumber As Integer) As Boolean
            Return EOF(FileNumber)
        End Function

        Public Function FreeFile6(Optional ByVal RangeNumber As Integer = 0) As Integer
            Return FreeFile()
        End Function

    End Module

End Namespace
