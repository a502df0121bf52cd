' Stands in for SULibrary.modSUPRINT, the line printing of the reports. There is no printer here:
' the report's pages go to a text file beside the program (RELATORIO_<número>_<data-hora>.txt),
' which is shown when the report ends. A page holds glbLinhasPorPagina lines: a heading (the
' header text the report gives, <@...@> parts one per line, the date and the page number), then
' the report's lines. supMontaLinha places a text at a column of a line; supImprimeLinha prints it
' ("<N>" bold has no meaning in text and is dropped; a line printed with "<CR>", a carriage return
' without a line feed, is printed over by the next line, as on paper).
Imports System.Text

Namespace Global.SULibrary

    Public Module modSUPRINT

        ''' <summary>True when the user cancelled the report being printed.</summary>
        Public glbRelatorioCancelado As Boolean

        ''' <summary>True when the next line begins a page: the report has just started or the last line filled its page (the caller prints its column titles).</summary>
        Public glbSaltouPagina As Boolean

        ''' <summary>Lines still free on the current page.</summary>
        Public glbLinhasRestantes As Integer

        Private Const glbLinhasPorPagina As Integer = 66
        Private glfPaginas As StringBuilder
        Private glfCabecalho As List(Of String)
        Private glfNumeroRelatorio As Integer
        Private glfPagina As Integer
        Private glfEmAndamento As Boolean
        ''' <summary>A line printed with "&lt;CR&gt;", waiting for the next line to be printed over it.</summary>
        Private glfLinhaSobreposta As String

        ''' <summary>Starts report parRelatorio with the header text parCabecalho; True when it can be printed.</summary>
        Public Function supInicializaRelatorio(parRelatorio As Integer, parCabecalho As String, Optional parDono As Object = Nothing) As Boolean
            glfNumeroRelatorio = parRelatorio
            glfCabecalho = New List(Of String)
            If parRelatorio = 0 AndAlso glbNovoParametrosRelatorio.nrRelatorio > 0 Then
                glfNumeroRelatorio = glbNovoParametrosRelatorio.nrRelatorio
                If glbNovoParametrosRelatorio.nmRelatorio <> "" Then glfCabecalho.Add(glbNovoParametrosRelatorio.nmRelatorio)
            End If
            Dim locPartes = System.Text.RegularExpressions.Regex.Matches(If(parCabecalho, ""), "<@(.*?)@>")
            If locPartes.Count > 0 Then
                For Each locParte As System.Text.RegularExpressions.Match In locPartes
                    glfCabecalho.Add(locParte.Groups(1).Value.Replace("@", " "))
                Next
            ElseIf Not String.IsNullOrEmpty(parCabecalho) Then
                glfCabecalho.AddRange(parCabecalho.Replace(vbCrLf, vbLf).Split(ControlChars.Lf))
            End If
            glfPaginas = New StringBuilder()
            glfPagina = 0
            glbRelatorioCancelado = False
            glbSaltouPagina = False
            glfEmAndamento = True
            glfLinhaSobreposta = Nothing
            ' Named now: glbNomeArquivoDisco gives the report being printed its file.
            glbArquivoRelatorio = IO.Path.Combine(supCaminhoAplicacao(), "RELATORIO_" & glfNumeroRelatorio & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".txt")
            NovaPagina()
            glbSaltouPagina = True
            Return True
        End Function

        ''' <summary>Writes parTexto into parLinha at column parColuna (1 = first), parTamanho wide, aligned "E" left, "D" right or "C" centred.</summary>
        Public Sub supMontaLinha(ByRef parLinha As String, parTexto As Object, parTamanho As Integer, Optional parAlinhamento As String = "E", Optional parColuna As Integer = 1)
            Dim locTexto As String = If(parTexto Is Nothing OrElse TypeOf parTexto Is DBNull, "", CStr(parTexto))
            If parTamanho <= 0 Then Exit Sub
            If locTexto.Length > parTamanho Then locTexto = locTexto.Substring(0, parTamanho)
            Select Case UCase(Left(If(parAlinhamento, "E"), 1))
                Case "D" : locTexto = locTexto.PadLeft(parTamanho)
                Case "C" : locTexto = locTexto.PadLeft((parTamanho + locTexto.Length) \ 2).PadRight(parTamanho)
                Case Else : locTexto = locTexto.PadRight(parTamanho)
            End Select
            Dim locInicio As Integer = Math.Max(0, parColuna - 1)
            Dim locLinha As String = If(parLinha, "")
            If locLinha.Length < locInicio + parTamanho Then locLinha = locLinha.PadRight(locInicio + parTamanho)
            parLinha = locLinha.Substring(0, locInicio) & locTexto & locLinha.Substring(locInicio + parTamanho)
        End Sub

        ''' <summary>
        ''' Prints the line (a new page first when this one is full); with "&lt;CR&gt;" it stays on the
        ''' carriage: the next line is printed over it (its blanks leave this one's characters). The
        ''' caller's variable is emptied.
        ''' </summary>
        Public Sub supImprimeLinha(ByRef parLinha As Object, Optional parAtributos As Object = "")
            If Not glfEmAndamento Then Exit Sub
            Dim locLinha As String = If(parLinha Is Nothing OrElse TypeOf parLinha Is DBNull, "", CStr(parLinha))
            ' The caller's line is emptied once printed: it builds the next one over it (supMontaLinha).
            parLinha = ""
            Dim locSobreposta As Boolean = (CStr(If(parAtributos, "")) & locLinha).Contains("<CR>")
            For Each locMarca As String In {"<N>", "<CR>", "</N>"}
                locLinha = locLinha.Replace(locMarca, "")
            Next
            If glfLinhaSobreposta IsNot Nothing Then
                Dim locSobre As Char() = glfLinhaSobreposta.PadRight(locLinha.Length).ToCharArray()
                For i As Integer = 0 To locLinha.Length - 1
                    If locLinha(i) <> " "c Then locSobre(i) = locLinha(i)
                Next
                locLinha = New String(locSobre)
                glfLinhaSobreposta = Nothing
            End If
            If locSobreposta Then glfLinhaSobreposta = locLinha : Exit Sub
            If glbLinhasRestantes <= 0 Then NovaPagina()
            glfPaginas.AppendLine(locLinha.TrimEnd())
            glbLinhasRestantes -= 1
            glbSaltouPagina = glbLinhasRestantes <= 0
        End Sub

        ''' <summary>Ends the page and starts another.</summary>
        Public Sub supNovaPagina()
            If Not glfEmAndamento Then Exit Sub
            If glfLinhaSobreposta IsNot Nothing Then supImprimeLinha("")
            NovaPagina()
            glbSaltouPagina = True
        End Sub

        ''' <summary>
        ''' Breaks a text into lines of at most parLargura characters (at blanks when parPalavras) and
        ''' prints them from column parColuna. Returns the error number, 0 (the callers keep it in
        ''' glbErro As Integer).
        ''' </summary>
        Public Function supWordWrapString(parTexto As Object, parLargura As Integer, parColuna As Integer, parPalavras As Boolean) As Integer
            Dim locTexto As String = If(parTexto Is Nothing OrElse TypeOf parTexto Is DBNull, "", CStr(parTexto)).Trim()
            Dim locUltima As String = ""
            Do While locTexto <> ""
                Dim locCorte As Integer = Math.Min(parLargura, locTexto.Length)
                If parPalavras AndAlso locCorte < locTexto.Length Then
                    Dim locBranco As Integer = locTexto.LastIndexOf(" "c, locCorte)
                    If locBranco > 0 Then locCorte = locBranco
                End If
                locUltima = locTexto.Substring(0, locCorte).TrimEnd()
                Dim locLinha As String = ""
                supMontaLinha(locLinha, locUltima, parLargura, "E", parColuna)
                supImprimeLinha(locLinha, "")
                locTexto = locTexto.Substring(locCorte).TrimStart()
            Loop
            Return 0
        End Function

        ''' <summary>Ends the report: its pages are written to a text file beside the program, which is then shown.</summary>
        Public Sub supFinalizaRelatorio(Optional parDono As Object = Nothing)
            If Not glfEmAndamento Then Exit Sub
            If glfLinhaSobreposta IsNot Nothing Then supImprimeLinha("")
            glfEmAndamento = False
            If glfJanelaCancela IsNot Nothing AndAlso Not glfJanelaCancela.IsDisposed Then glfJanelaCancela.Close()
            Dim locArquivo As String = glbArquivoRelatorio
            IO.File.WriteAllText(locArquivo, glfPaginas.ToString(), Encoding.UTF8)
            If supAmbienteDesktop() Then MostraRelatorio(locArquivo, parDono)
        End Sub

        ''' <summary>Settings of the report started with number 0 (supInicializaRelatorio): its number and name.</summary>
        Public glbNovoParametrosRelatorio As New clsParametrosRelatorio()

        ''' <summary>The printer object (positions and fonts over the text page; see clsImpressora).</summary>
        Public ReadOnly Impressora As New clsImpressora()

        Private glfJanelaCancela As frmSUCancelaRelatorio

        ''' <summary>
        ''' The window of the report being printed: lines of progress (lblPrimeiraLinha(0..3)) and a
        ''' button that cancels the report (glbRelatorioCancelado). Shown on the desktop while a
        ''' report runs; closed when it ends.
        ''' </summary>
        Public ReadOnly Property frmCancelaRelatorio As frmSUCancelaRelatorio
            Get
                If glfJanelaCancela Is Nothing OrElse glfJanelaCancela.IsDisposed Then glfJanelaCancela = New frmSUCancelaRelatorio()
                If glfEmAndamento AndAlso Not glfJanelaCancela.Visible AndAlso supAmbienteDesktop() Then glfJanelaCancela.Show()
                Return glfJanelaCancela
            End Get
        End Property

        ''' <summary>The text file of the report being printed, or of the last one.</summary>
        Friend glbArquivoRelatorio As String = ""

        ''' <summary>Another header for the report being printed, from its next page on.</summary>
        Friend Sub AlteraCabecalho(parCabecalho As String)
            Dim locCabecalho As New List(Of String)
            Dim locPartes = System.Text.RegularExpressions.Regex.Matches(If(parCabecalho, ""), "<@(.*?)@>")
            For Each locParte As System.Text.RegularExpressions.Match In locPartes
                locCabecalho.Add(locParte.Groups(1).Value.Replace("@", " "))
            Next
            If locPartes.Count = 0 AndAlso Not String.IsNullOrEmpty(parCabecalho) Then locCabecalho.AddRange(parCabecalho.Replace(vbCrLf, vbLf).Split(ControlChars.Lf))
            glfCabecalho = locCabecalho
        End Sub

        Private Sub NovaPagina()
            If glfPagina > 0 Then glfPaginas.Append(ControlChars.FormFeed)
            glfPagina += 1
            Dim locTopo As String = ""
            supMontaLinha(locTopo, Now.ToString("dd/MM/yyyy HH:mm"), 16, "E", 1)
            supMontaLinha(locTopo, "Página " & glfPagina, 12, "D", 121)
            glfPaginas.AppendLine(locTopo.TrimEnd())
            For Each locLinha As String In glfCabecalho
                glfPaginas.AppendLine(locLinha)
            Next
            glfPaginas.AppendLine(New String("-"c, 132))
            glbLinhasRestantes = glbLinhasPorPagina - 2 - glfCabecalho.Count
        End Sub

        Private Sub MostraRelatorio(parArquivo As String, parDono As Object)
            Dim locJanela As New Form With {.Text = IO.Path.GetFileName(parArquivo), .Size = New Size(900, 640), .StartPosition = FormStartPosition.CenterScreen}
            Dim locTexto As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                              .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9),
                                              .Text = IO.File.ReadAllText(parArquivo).Replace(ControlChars.FormFeed, "").Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)}
            locJanela.Controls.Add(locTexto)
            locJanela.Show(TryCast(parDono, IWin32Window))
        End Sub

    End Module

End Namespace
