' Stands in for SULibrary.modSUFormatacao and the rest of SULibrary's printing: formatted documents
' (supInicializaImpressaoFormatacao ... supFinalizaImpressaoFormatacao), which in the original fill
' a stored Word template with the data sources the template names. There are no templates here:
' the sources a template uses are listed in a table (supUtilizaQuery), the rows each one loads (supCreateRecordsetMatrizSnapshot)
' are written, source after source, to a text file beside the program, shown at the end. Also the
' detail line of column reports (glbColunas, supMontaImprimeLinhaDetalhe), the printer settings
' of a report (there is no printer: a text file), and smaller helpers the reports use.
Imports System.Text
Imports VBLibrary

Namespace Global.SULibrary

    ''' <summary>A column of the detail line of a report.</summary>
    Public Structure typColunaRelatorio
        Public dsTexto As String
    End Structure

    ''' <summary>Printer settings structure of Windows (DEVMODE): the device name.</summary>
    Public Structure typDEVMODE
        Public dmDeviceName As String
    End Structure

    Public Module modSUFormatacao

        ''' <summary>Columns of the detail line printed by supMontaImprimeLinhaDetalhe (1 = first).</summary>
        Public glbColunas(20) As typColunaRelatorio

        ''' <summary>Upper bound of the rows the last supCreateRecordsetMatrizSnapshot loaded.</summary>
        Public UBoundGlbMatrizSnapShot As Integer

        ''' <summary>The text file the report being printed (or the last one) goes to, its path written with backslashes as the callers look for them.</summary>
        Public ReadOnly Property glbNomeArquivoDisco As String
            Get
                Return If(glbArquivoRelatorio <> "", glbArquivoRelatorio, IO.Path.Combine(supCaminhoAplicacao(), "RELATORIO.txt")).Replace(IO.Path.DirectorySeparatorChar, "\"c)
            End Get
        End Property

        Private glfDocumento As StringBuilder
        Private glfNumeroDocumento As Integer

        ''' <summary>Starts formatted document parDocumento; True when it can be produced.</summary>
        Public Function supInicializaImpressaoFormatacao(parDocumento As Integer, parCopias As Integer, parOpcao As Integer, parArquivo As String, parOpcao2 As Integer, parMostra As Boolean) As Boolean
            glfNumeroDocumento = parDocumento
            glfDocumento = New StringBuilder()
            glfDocumento.AppendLine("Documento " & parDocumento & " - " & Now.ToString("dd/MM/yyyy HH:mm"))
            glbRelatorioCancelado = False
            Return True
        End Function

        ''' <summary>
        ''' Whether the document's template uses data source parQuery, as the table
        ''' sulib_documento_query lists them (stubs/SULibrary.sql); a document it does not list uses
        ''' every source.
        ''' </summary>
        Public Function supUtilizaQuery(parQuery As Integer) As Boolean
            If glfDocumento Is Nothing Then Return False
            Dim locRs As DAORecordset = Nothing
            If Not supCreateRecordsetParametros("SELECT COUNT(*), COUNT(*) FILTER (WHERE nrquery = @p1) FROM sulib_documento_query WHERE cddocumento = @p0", locRs, glfNumeroDocumento, parQuery) Then Return False
            Return CInt(locRs(0).Value) = 0 OrElse CInt(locRs(1).Value) > 0
        End Function

        ''' <summary>Loads the rows of a data source into the document; parUltimo gets the upper bound of its rows (-1 when none); parValores, when given, are its parameters @p0, @p1 ... (supCreateRecordsetParametros).</summary>
        Public Function supCreateRecordsetMatrizSnapshot(parSQL As String, parOpcoes As Integer, parDatabase As DAODatabase, parDatabaseODBC As DAODatabase,
                                                         parTipo As TipoRecordset, parPlataforma As Integer, ByRef parUltimo As Integer, ParamArray parValores() As Object) As Boolean
            Dim locRecordset As DAORecordset = Nothing
            If Not If(parValores.Length = 0, supCreateRecordset(parSQL, parOpcoes, parDatabase, parDatabaseODBC, parTipo, parPlataforma, locRecordset),
                      supCreateRecordsetParametros(parSQL, locRecordset, parValores)) Then Return False
            parUltimo = locRecordset.RecordCount - 1
            If glfDocumento IsNot Nothing Then
                glfDocumento.AppendLine()
                Do Until locRecordset.EOF
                    For i As Integer = 0 To locRecordset.Fields.Count - 1
                        glfDocumento.AppendLine(locRecordset.Fields(i).Name & ": " & locRecordset.Fields(i).ToString())
                    Next
                    glfDocumento.AppendLine()
                    locRecordset.MoveNext()
                Loop
            End If
            Return True
        End Function

        ''' <summary>Fills the document (its data is already written as it was loaded).</summary>
        Public Sub supProcessaImpressaoFormatacao()
        End Sub

        ''' <summary>Ends the document: written beside the program and, with parMostra, shown.</summary>
        Public Sub supFinalizaImpressaoFormatacao(Optional parMostra As Boolean = True)
            If glfDocumento Is Nothing Then Exit Sub
            Dim locArquivo As String = IO.Path.Combine(supCaminhoAplicacao(), "DOCUMENTO_" & glfNumeroDocumento & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".txt")
            IO.File.WriteAllText(locArquivo, glfDocumento.ToString(), Encoding.UTF8)
            glfDocumento = Nothing
            glbArquivoRelatorio = locArquivo
            If parMostra AndAlso supAmbienteDesktop() Then supVisualizacaoRelatorio(False, locArquivo)
        End Sub

        ''' <summary>Prints the detail line made of glbColunas' texts, then clears them.</summary>
        Public Sub supMontaImprimeLinhaDetalhe()
            Dim locPartes As New List(Of String)
            For i As Integer = 1 To glbColunas.Length - 1
                If glbColunas(i).dsTexto IsNot Nothing Then locPartes.Add(glbColunas(i).dsTexto)
                glbColunas(i).dsTexto = Nothing
            Next
            supImprimeLinha(String.Join("  ", locPartes), "")
        End Sub

        ''' <summary>Changes the header of the report being printed (from the next page on); 0 when done.</summary>
        Public Function supAlteraLayOutRelatorio(parRelatorio As Integer, parCabecalho As String) As Integer
            AlteraCabecalho(parCabecalho)
            Return 0
        End Function

        ''' <summary>Printer settings of report kind parTipo: no printer here, a text file of 132 columns, portrait.</summary>
        Public Sub supParametrosConfiguracaoRelatorio(parTipo As String, ByRef parTipoImpressora As Object, ByRef parPorta As Object, ByRef parTamanhoFolha As Object, ByRef parNumeroColunas As Object, ByRef parOrientacao As Object)
            parTipoImpressora = "ARQUIVO"
            parPorta = glbNomeArquivoDisco
            parTamanhoFolha = 66
            parNumeroColunas = 132
            parOrientacao = 1
        End Sub

        ''' <summary>Sets an attribute of a printer; there is no printer, so there is nothing to set.</summary>
        Public Function supGravaUnicoAtributoImpressora(parImpressora As String, parAtributo As Integer, parValor As Integer) As Boolean
            Return True
        End Function

        ''' <summary>Lets the user's Cancel take effect while a report runs (glbRelatorioCancelado).</summary>
        Public Sub supVerificaCancelamento()
            Application.DoEvents()
        End Sub

        ''' <summary>Shows a report file (text) in a window.</summary>
        Public Sub supVisualizacaoRelatorio(parImprime As Boolean, parArquivo As String)
            Dim locArquivo As String = supLocalizaArquivo(parArquivo)
            If Not IO.File.Exists(locArquivo) OrElse Not supAmbienteDesktop() Then Exit Sub
            Dim locJanela As New Form With {.Text = IO.Path.GetFileName(locArquivo), .Size = New Size(900, 640), .StartPosition = FormStartPosition.CenterScreen}
            locJanela.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill,
                                                    .Font = New Font(FontFamily.GenericMonospace, 9),
                                                    .Text = IO.File.ReadAllText(locArquivo).Replace(ControlChars.FormFeed, "").Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)})
            locJanela.Show()
        End Sub

        ''' <summary>The text of a bar code for the bar code font (Code 39: the number between asterisks).</summary>
        Public Function supRetornaStringCodigoBarras(parNumero As Object) As String
            Return "*" & CStr(parNumero).Trim() & "*"
        End Function

        ''' <summary>True when the last digit of the number (an NF-e access key) is its modulo 11 check digit.</summary>
        Public Function supCalculaDigitoModulo11(parNumero As String) As Boolean
            Dim locNumero As String = If(parNumero, "").Trim()
            If locNumero.Length < 2 OrElse Not locNumero.All(Function(c) Char.IsDigit(c)) Then Return False
            Dim locSoma As Integer = 0
            Dim locPeso As Integer = 2
            For i As Integer = locNumero.Length - 2 To 0 Step -1
                locSoma += (AscW(locNumero(i)) - 48) * locPeso
                locPeso = If(locPeso = 9, 2, locPeso + 1)
            Next
            Dim locResto As Integer = locSoma Mod 11
            Dim locDigito As Integer = If(locResto < 2, 0, 11 - locResto)
            Return AscW(locNumero(locNumero.Length - 1)) - 48 = locDigito
        End Function

        ''' <summary>The text without accents ("Ação" → "Acao").</summary>
        Public Function supConverteAcento(parTexto As String) As String
            Dim locDecomposto As String = If(parTexto, "").Normalize(NormalizationForm.FormD)
            Return New String(locDecomposto.Where(Function(c) Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark).ToArray()).Normalize(NormalizationForm.FormC)
        End Function

        ''' <summary>True when the folder exists (named with backslashes or in any case).</summary>
        Public Function supDiretorioExiste(parPasta As String) As Boolean
            Return IO.Directory.Exists(supLocalizaArquivo(parPasta))
        End Function

        ''' <summary>The text without its leading zeros ("000123" → "123").</summary>
        Public Function supRetira0Esquerda(parTexto As String) As String
            Return If(parTexto, "").TrimStart("0"c)
        End Function

    End Module

End Namespace
