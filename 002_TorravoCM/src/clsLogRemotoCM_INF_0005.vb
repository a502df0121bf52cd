' Written for GARTATOR: clsLogRemotoCM_INF_0005 is missing from the first commit. Main creates it
' once a month (parameter LoggerApp_CadFornecedor) and calls GravaLog, a usage report meant for the
' maker's remote log. That service is not here: GravaLog writes the report line to a file beside the
' program instead.
Public Class clsLogRemotoCM_INF_0005

    Public Sub GravaLog()
        Dim locArquivo As String = System.IO.Path.Combine(SULibrary.modSULIB.supCaminhoAplicacao(), "LogRemoto.log")
        System.IO.File.AppendAllText(locArquivo, Format(Now, "yyyy-MM-dd HH:mm:ss") & " CM_INF_0005 LoggerApp_CadFornecedor usuario=" & SULibrary.modSULIB.glbCdUsuario & vbCrLf)
    End Sub

End Class
