' Stands in for two classes of SULibrary's printing: clsParametrosRelatorio (the settings of a
' report: its name, first header line, output file name, columns; modSUPRINT starts report 0 with
' glbNovoParametrosRelatorio) and clsGravaArquivoDB (keeps a copy of a file in a table of the
' database: the row's fields in Registros, the file's bytes in CampoArquivo; table Arquivos of
' stubs/SULibrary.sql). There is no table of report settings here: Carrega gives each report the
' settings of the text page of modSUPRINT.
Imports VBLibrary

Namespace Global.SULibrary

    Public Class clsParametrosRelatorio

        Public Property nrRelatorio As Integer
        Public Property nmRelatorio As String = ""
        Public Property dsCabecalhoLinha1 As String = ""
        ''' <summary>Name of the report's file; "@@@" stands for the user's code.</summary>
        Public Property dsNomeArquivo As String = ""
        Public Property inSaidaCriptografada As Integer
        Public Property nrColunasLinha As Integer

        ''' <summary>Takes the settings of report parRelatorio; True when there is such a report (a number above 0).</summary>
        Public Function Carrega(parRelatorio As Integer) As Boolean
            If parRelatorio <= 0 Then Return False
            nrRelatorio = parRelatorio
            nmRelatorio = "Relatório " & parRelatorio
            dsCabecalhoLinha1 = ""
            dsNomeArquivo = "RELATORIO_" & parRelatorio & "_@@@.txt"
            inSaidaCriptografada = 0
            nrColunasLinha = 132
            Return True
        End Function

    End Class

    Public Class clsGravaArquivoDB

        Private glfNomeArquivoCompleto As String = ""
        Private glfColunas As Dictionary(Of String, String)

        Public Property NomeTabela As String = ""
        Public Property CampoArquivo As String = ""
        Public Property CampoSequencia As String = ""

        ''' <summary>The number the new row gets (GeraNrSequencia).</summary>
        Public Property nrSequencia As Integer

        ''' <summary>The fields of the new row (the table's columns but the file's).</summary>
        Public ReadOnly Property Registros As New clsContainer()

        ''' <summary>Next number of CampoSequencia in NomeTabela; also prepares Registros with the table's columns and one empty row.</summary>
        Public Sub GeraNrSequencia()
            Dim locRs As DAORecordset = Nothing
            If supCreateRecordset("SELECT MAX(" & CampoSequencia & ") AS ultimo FROM " & NomeTabela, 0, Nothing, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, locRs) AndAlso Not locRs.EOF AndAlso Not IsDBNull(locRs(0).Value) Then
                nrSequencia = CInt(locRs(0).Value) + 1
            Else
                nrSequencia = 1
            End If
            glfColunas = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If supCreateRecordsetParametros("SELECT column_name, data_type FROM information_schema.columns WHERE lower(table_name) = lower(@p0) ORDER BY ordinal_position", locRs, NomeTabela) Then
                Do Until locRs.EOF
                    glfColunas(CStr(locRs(0).Value)) = CStr(locRs(1).Value)
                    locRs.MoveNext()
                Loop
            End If
            Registros.DeleteFields()
            For Each locColuna As String In glfColunas.Keys
                If Not String.Equals(locColuna, CampoArquivo, StringComparison.OrdinalIgnoreCase) Then Registros.AddField(locColuna)
            Next
            Registros.Insert()
        End Sub

        ''' <summary>The file (path and name) whose copy is kept.</summary>
        Public Property NomeArquivoCompleto As String
            Get
                Return glfNomeArquivoCompleto
            End Get
            Set(value As String)
                glfNomeArquivoCompleto = supLocalizaArquivo(If(value, ""))
            End Set
        End Property

        Public ReadOnly Property NomeArquivo As String
            Get
                Return IO.Path.GetFileNameWithoutExtension(glfNomeArquivoCompleto)
            End Get
        End Property

        Public ReadOnly Property ExtensaoArquivo As String
            Get
                Return IO.Path.GetExtension(glfNomeArquivoCompleto).TrimStart("."c)
            End Get
        End Property

        Public ReadOnly Property TamanhoArquivo As Integer
            Get
                Return CInt(New IO.FileInfo(glfNomeArquivoCompleto).Length)
            End Get
        End Property

        Public ReadOnly Property DataHoraArquivo As Date
            Get
                Return IO.File.GetLastWriteTime(glfNomeArquivoCompleto)
            End Get
        End Property

        ''' <summary>Writes the row (Registros) and the file's bytes; an error is shown and gives False.</summary>
        Public Function Grava() As Boolean
            Try
                Dim locCampos As New List(Of String)
                Dim locValores As New List(Of String)
                Dim locParametros As New List(Of Object)
                For Each locColuna As String In glfColunas.Keys
                    Dim locValor As Object
                    If String.Equals(locColuna, CampoArquivo, StringComparison.OrdinalIgnoreCase) Then
                        locValor = IO.File.ReadAllBytes(glfNomeArquivoCompleto)
                    Else
                        locValor = Registros.FieldByName(locColuna).Value
                        If locValor Is Nothing OrElse IsDBNull(locValor) Then Continue For
                        ' an empty text for a column of numbers or dates is no value
                        If TypeOf locValor Is String AndAlso CStr(locValor).Trim() = "" AndAlso Not glfColunas(locColuna).Contains("char") AndAlso glfColunas(locColuna) <> "text" Then Continue For
                    End If
                    locCampos.Add(locColuna)
                    locValores.Add(If(TypeOf locValor Is String, "CAST(@p" & locParametros.Count & " AS " & glfColunas(locColuna) & ")", "@p" & locParametros.Count))
                    locParametros.Add(locValor)
                Next
                supExecutaParametros("INSERT INTO " & NomeTabela & " (" & String.Join(", ", locCampos) & ") VALUES (" & String.Join(", ", locValores) & ")", locParametros.ToArray())
                Return True
            Catch ex As Exception
                supSMsgBox("Não foi possível gravar o arquivo no banco de dados." & vbCrLf & ex.Message, vbCritical)
                Return False
            End Try
        End Function

    End Class

End Namespace
