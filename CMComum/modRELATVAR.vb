' Part of CMComum, the product's shared code: CM.Comum.modRELATVAR — the documents printed on the
' layouts the entity draws itself (relatório variável: GARTATOR's Parâmetros de Formulário keep,
' per document kind and layout, where each field goes — PosicaoRelatorioVariavel — among the
' fields the kind offers — CampoRelatorioVariavel). Each document is one page (more when its items
' do not fit the lines the layout gives them), printed as text through SULibrary's line printing.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    ''' <summary>
    ''' Printing runs in one order: CarregaLeiaute reads the layout's positioned fields,
    ''' SelecionaDocumentos picks the header rows, and then for each document ItensDocumento reads
    ''' its items before MontaPaginas turns fields and items into text lines. Each field writes into
    ''' shared page lines through Escreve, and its text comes from ValorCampo.
    ''' </summary>
    Public Module modRELATVAR

        ''' <summary>Um campo do leiaute: onde vai, com que tamanho, e o que ele mostra.</summary>
        Private Class clsCampoLeiaute
            ''' <summary>
            ''' The 1-based print line, computed from the twips row stored in the layout.
            ''' </summary>
            Public nrLinha As Integer
            ''' <summary>
            ''' The 1-based print column, computed from the twips column stored in the layout.
            ''' </summary>
            Public nrColuna As Integer
            ''' <summary>
            ''' The field width in characters, never below 1, so wrapping and placement always get a
            ''' positive width.
            ''' </summary>
            Public vlTamanho As Integer
            Public vlDecimais As Integer
            ''' <summary>
            ''' For a repeating field this is how many item lines it reserves; for a multi-line "M"
            ''' field it is how many lines the text may take. It is never below 1.
            ''' </summary>
            Public nrRepeticoes As Integer
            Public dsIdentificacao As String
            Public dsRotulo As String
            Public dsConteudoInformado As String
            Public tpCampo As String
            ''' <summary>
            ''' True when the field's definition has idRepeticao "S", which makes it an item field
            ''' printed once per item.
            ''' </summary>
            Public inRepete As Boolean
            Public inImprimeRotulo As Boolean
            ''' <summary>
            ''' The upper-cased format mask; when it is not empty, it overrides all other formatting
            ''' in ValorCampo.
            ''' </summary>
            Public inMascara As String
        End Class

        ''' <summary>
        ''' Imprime os documentos do tipo (R requisição, E recibo, D devolução de requisição, N
        ''' devolução de nota, T transferência, P pedido de compra, A acerto de inventário, O nota de
        ''' recebimento) no leiaute parcdRelatorio, do almoxarifado, com número de parnrInicial a
        ''' parnrFinal (a parte antes da barra; do ano parAno quando o número tem ano) ou, com as
        ''' datas, os do período. parComplemento é o recibo quando o documento é de entrega imediata.
        ''' </summary>
        Public Sub subImprimeVariavel(ByVal parTipo As String, ByVal parcdRelatorio As Object, ByVal parcdAlmoxarifado As Object,
                                      ByVal parnrInicial As Object, ByVal parnrFinal As Object, ByVal parComplemento As Object,
                                      Optional ByVal pardtInicial As Object = "", Optional ByVal pardtFinal As Object = "",
                                      Optional ByVal parAno As Object = 0, Optional ByVal parMostra As Boolean = True,
                                      Optional ByVal parcdUnidadeGestora As Object = "")
            ' A Nothing type becomes "", and it then falls to the default branches in every Select
            ' Case below.
            Dim vlTipo As String = UCase(Trim(If(parTipo, "")))
            Try
                ' A Nothing layout becomes 0, and text is converted with Val, so a non-numeric
                ' code also reads as 0.
                Dim vlCampos As List(Of clsCampoLeiaute) = CarregaLeiaute(vlTipo, CInt(Val(CStr(If(parcdRelatorio, 0)))))
                ' Nothing means the layout query could not be opened; this exits with no message
                ' of its own.
                If vlCampos Is Nothing Then Exit Sub
                If vlCampos.Count = 0 Then
                    supSMsgBox("O leiaute " & CStr(parcdRelatorio) & " do documento não tem campos definidos (Parâmetros de Formulário).", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                Dim vlDocumentos As List(Of Dictionary(Of String, Object)) = SelecionaDocumentos(vlTipo, parcdAlmoxarifado, parnrInicial, parnrFinal, parComplemento,
                                                                                               pardtInicial, pardtFinal, parAno)
                ' An empty list covers both "nothing matched" and a failed document query.
                If vlDocumentos.Count = 0 Then
                    If parMostra Then supSMsgBox("Não há documentos a imprimir com esta seleção.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' The report id is 900 plus the character code of the type's first letter: "R"
                ' (82) gives 982. The appended "X" keeps Asc from failing on an empty type, which
                ' gives 988.
                If Not supInicializaRelatorio(900 + Asc(vlTipo & "X"), "") Then Exit Sub
                ' This flag keeps the page break off the first page only, so documents after the
                ' first also start on a new page.
                Dim vlPrimeiro As Boolean = True
                For Each vlDocumento As Dictionary(Of String, Object) In vlDocumentos
                    ' Cancellation is only checked between documents, so the current document
                    ' always finishes its pages.
                    If glbRelatorioCancelado Then Exit For
                    ' ItensDocumento runs as an argument, before MontaPaginas starts, so the
                    ' totals it stores in vlDocumento are in place when the header fields read
                    ' them.
                    For Each vlPagina As List(Of String) In MontaPaginas(vlCampos, vlDocumento, ItensDocumento(vlTipo, vlDocumento))
                        If Not vlPrimeiro Then supNovaPagina()
                        vlPrimeiro = False
                        For Each vlLinha As String In vlPagina
                            supImprimeLinha(vlLinha, "")
                        Next
                    Next
                Next
                supFinalizaRelatorio()
            Catch ex As Exception
                ' Any failure in loading, selecting or printing ends the whole run here with the
                ' exception text.
                supSMsgBox("Erro na impressão do documento:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub

        ''' <summary>Os campos posicionados do leiaute; Nothing quando a leitura falha.</summary>
        Private Function CarregaLeiaute(ByVal parTipo As String, ByVal parcdRelatorio As Integer) As List(Of clsCampoLeiaute)
            Dim vlRecordset As DAORecordset = Nothing
            ' LEFT JOIN keeps positions that have no field definition; their identification comes
            ' back empty, so ValorCampo prints their fixed content. The ORDER BY sets the order in
            ' which fields write into each line.
            If Not supCreateRecordsetParametros("SELECT p.nrlinha, p.nrColuna, p.vlTamanhoCampo, p.vlDecimaisCampo, p.nrRepeticoes, p.dsLabelCabecalho, p.dsConteudoInformado," &
                                                " p.inImprimeDescricao, p.inMascaraCampo, c.dsIdentificacaoCampo, c.tpCampo, c.idRepeticao, c.dsLabelRelatorio" &
                                                " FROM PosicaoRelatorioVariavel p LEFT JOIN CampoRelatorioVariavel c ON c.tpRelatorio = p.tpRelatorio AND c.nrCampoBoletim = p.nrCampoBoletim" &
                                                " WHERE p.tpRelatorio = @p0 AND p.cdRelatorio = @p1 ORDER BY p.nrlinha, p.nrColuna",
                                                vlRecordset, parTipo, parcdRelatorio) Then Return Nothing
            Dim vlCampos As New List(Of clsCampoLeiaute)
            ' Layout stored in twips: a row of 450 gives 450 \ 225 + 1 = 3, and a column of 240
            ' gives 240 \ 120 + 1 = 3.
            Do While Not vlRecordset.EOF
                ' Parâmetros de Formulário guarda a posição em twips: 225 por linha, 120 por coluna, a partir de 0.
                vlCampos.Add(New clsCampoLeiaute With {
                    .nrLinha = funNumero(vlRecordset("nrlinha").Value) \ 225 + 1,
                    .nrColuna = funNumero(vlRecordset("nrColuna").Value) \ 120 + 1,
                    .vlTamanho = Math.Max(1, funNumero(vlRecordset("vlTamanhoCampo").Value)),
                    .vlDecimais = funNumero(vlRecordset("vlDecimaisCampo").Value),
                    .nrRepeticoes = Math.Max(1, funNumero(vlRecordset("nrRepeticoes").Value)),
                    .dsIdentificacao = TextoCampo(vlRecordset("dsIdentificacaoCampo").Value),
                    .dsRotulo = TextoCampo(vlRecordset("dsLabelCabecalho").Value),
                    .dsConteudoInformado = TextoCampo(vlRecordset("dsConteudoInformado").Value),
                    .tpCampo = UCase(TextoCampo(vlRecordset("tpCampo").Value)),
                    .inRepete = UCase(TextoCampo(vlRecordset("idRepeticao").Value)) = "S",
                    .inImprimeRotulo = funNumero(vlRecordset("inImprimeDescricao").Value) <> 0,
                    .inMascara = UCase(TextoCampo(vlRecordset("inMascaraCampo").Value))})
                vlRecordset.MoveNext()
            Loop
            ' The recordset is closed only after every row has been read.
            vlRecordset.Close()
            Return vlCampos
        End Function

        ''' <summary>
        ''' As páginas do documento: os campos do cabeçalho em todas, os que se repetem (itens) nas
        ''' linhas reservadas a eles, quantas páginas forem precisas para todos os itens.
        ''' </summary>
        Private Function MontaPaginas(ByVal parCampos As List(Of clsCampoLeiaute), ByVal parDocumento As Dictionary(Of String, Object),
                                      ByVal parItens As List(Of Dictionary(Of String, Object))) As List(Of List(Of String))
            ' Items per page is the smallest repetition count among the repeating fields, so no
            ' item column can overflow its reserved lines; MaxValue here means the layout has no
            ' repeating field.
            Dim vlItensPorPagina As Integer = Integer.MaxValue
            For Each vlCampo As clsCampoLeiaute In parCampos
                If vlCampo.inRepete Then vlItensPorPagina = Math.Min(vlItensPorPagina, vlCampo.nrRepeticoes)
            Next
            Dim vlPaginas As New List(Of List(Of String))
            ' For example, 7 items with 3 lines reserved give Ceiling(7 / 3) = 3 pages. With no
            ' repeating field or no items, there is a single page that holds only the header
            ' fields.
            Dim vlQtdePaginas As Integer = If(vlItensPorPagina = Integer.MaxValue OrElse parItens.Count = 0, 1, CInt(Math.Ceiling(parItens.Count / vlItensPorPagina)))
            For vlPagina As Integer = 0 To vlQtdePaginas - 1
                Dim vlLinhas As New List(Of String)
                For Each vlCampo As clsCampoLeiaute In parCampos
                    If vlCampo.inRepete Then
                        ' Item k of the page goes k lines below the field's own line; the last
                        ' page stops at the final item and leaves the remaining lines blank.
                        For vlItem As Integer = 0 To vlItensPorPagina - 1
                            Dim vlIndice As Integer = vlPagina * vlItensPorPagina + vlItem
                            If vlIndice >= parItens.Count Then Exit For
                            Escreve(vlLinhas, vlCampo.nrLinha + vlItem, vlCampo, ValorCampo(vlCampo, parItens(vlIndice), parDocumento))
                        Next
                    ElseIf vlCampo.tpCampo = "M" Then
                        ' Texto de várias linhas: quebra na largura do campo, nas linhas que ele ocupa.
                        Dim vlTexto As String = ValorCampo(vlCampo, parDocumento, parDocumento)
                        ' Word wrap example with a width of 10 and the text "abc defghij klm": the
                        ' cut at 10 backs up to the space at 3, so the first line is "abc". The
                        ' next pass gives "defghij", and the last gives "klm".
                        Dim vlLinha As Integer = 0
                        ' Text left over after nrRepeticoes lines is not printed.
                        Do While vlTexto <> "" AndAlso vlLinha < vlCampo.nrRepeticoes
                            Dim vlCorte As Integer = Math.Min(vlCampo.vlTamanho, vlTexto.Length)
                            If vlCorte < vlTexto.Length Then
                                Dim vlBranco As Integer = vlTexto.LastIndexOf(" "c, vlCorte)
                                ' A space at index 0 or no space at all leaves a hard cut at the
                                ' field width.
                                If vlBranco > 0 Then vlCorte = vlBranco
                            End If
                            Escreve(vlLinhas, vlCampo.nrLinha + vlLinha, vlCampo, vlTexto.Substring(0, vlCorte).TrimEnd())
                            vlTexto = vlTexto.Substring(vlCorte).TrimStart()
                            vlLinha += 1
                        Loop
                    Else
                        ' Plain header fields are written on every page, since this loop runs once
                        ' for each page.
                        Escreve(vlLinhas, vlCampo.nrLinha, vlCampo, ValorCampo(vlCampo, parDocumento, parDocumento))
                    End If
                Next
                ' Each page keeps only as many lines as its lowest written field needs.
                vlPaginas.Add(vlLinhas)
            Next
            Return vlPaginas
        End Function

        ''' <summary>
        ''' Places one value on a page. It grows the list with empty lines up to the target line,
        ''' and it treats line numbers at or below 1 as the first line.
        ''' </summary>
        Private Sub Escreve(ByVal parLinhas As List(Of String), ByVal parLinha As Integer, ByVal parCampo As clsCampoLeiaute, ByVal parValor As String)
            Dim vlIndice As Integer = Math.Max(0, parLinha - 1)
            Do While parLinhas.Count <= vlIndice
                parLinhas.Add("")
            Loop
            ' When inImprimeRotulo is set and a label exists, the label and a space come before
            ' the value, and both must share the field's width.
            Dim vlTexto As String = If(parCampo.inImprimeRotulo AndAlso parCampo.dsRotulo <> "", parCampo.dsRotulo & " ", "") & parValor
            Dim vlLinha As String = parLinhas(vlIndice)
            ' Fields of type "N" are passed with alignment "D" and all others with "E".
            Dim vlAlinhamento As String = If(parCampo.tpCampo = "N", "D", "E")
            supMontaLinha(vlLinha, vlTexto, parCampo.vlTamanho, vlAlinhamento, parCampo.nrColuna)
            ' supMontaLinha works on a copy of the line, so the result is stored back into the
            ' page here.
            parLinhas(vlIndice) = vlLinha
        End Sub

        ''' <summary>O texto do campo: o conteúdo informado no leiaute, um campo interno ou a coluna do documento/item, formatado.</summary>
        Private Function ValorCampo(ByVal parCampo As clsCampoLeiaute, ByVal parLinha As Dictionary(Of String, Object), ByVal parDocumento As Dictionary(Of String, Object)) As String
            ' Looks up the field's text. It first checks for fixed content, then the row (item or
            ' document), then the document, then the internal fields, and last it formats the
            ' value.
            Dim vlId As String = parCampo.dsIdentificacao
            ' An empty identification, or one that starts with CONTEUDO or equals TEXTO, prints
            ' the fixed content typed in the layout.
            If vlId = "" OrElse UCase(vlId).StartsWith("CONTEUDO") OrElse UCase(vlId) = "TEXTO" Then Return Trim(parCampo.dsConteudoInformado)
            Dim vlValor As Object = Nothing
            ' For header fields, both arguments are the same document. For item fields, an item
            ' column hides a document column of the same name.
            If Not parLinha.TryGetValue(vlId, vlValor) AndAlso Not parDocumento.TryGetValue(vlId, vlValor) Then
                Dim vlInterno As Object = Nothing
                ' A return of 0 takes the internal value. Any other result falls back to the fixed
                ' content.
                If modCMFD.funFDCamposInternos(0, 0, vlId, vlInterno) = 0 Then vlValor = vlInterno Else Return Trim(parCampo.dsConteudoInformado)
            End If
            ' Null columns print nothing, even when the layout has fixed content.
            If vlValor Is Nothing OrElse TypeOf vlValor Is DBNull Then Return ""
            ' A máscara que Parâmetros de Formulário gravou com o campo (#0.00, DD/MM/YYYY, # ...).
            If parCampo.inMascara <> "" Then Return Trim(VB6Methods.Format6(vlValor, parCampo.inMascara))
            ' Without a mask, dates always print as day/month/year.
            If TypeOf vlValor Is Date Then Return Format(CDate(vlValor), "dd/MM/yyyy")
            If parCampo.tpCampo = "N" OrElse TypeOf vlValor Is Decimal OrElse TypeOf vlValor Is Double Then
                If IsNumeric(vlValor) Then
                    ' With 2 decimals the format is "#,##0.00", so 1234.5 prints as 1,234.50 with
                    ' the culture's separators.
                    Dim vlFormato As String = "#,##0" & If(parCampo.vlDecimais > 0, "." & New String("0"c, parCampo.vlDecimais), "")
                    ' Whole-number types drop grouping and decimals: the Integer 1234 prints as
                    ' 1234.
                    If TypeOf vlValor Is Integer OrElse TypeOf vlValor Is Long OrElse TypeOf vlValor Is Short Then vlFormato = "0"
                    Return Format(CDec(vlValor), vlFormato)
                End If
            End If
            ' Values that are not numeric, including text in an "N" field, print as trimmed text.
            Return Trim(CStr(vlValor))
        End Function

#Region "Dados dos documentos"

        ''' <summary>Os documentos escolhidos (cabeçalho de cada um: almoxarifado, número e o que a linha principal traz).</summary>
        Private Function SelecionaDocumentos(ByVal parTipo As String, ByVal parcdAlmoxarifado As Object, ByVal parnrInicial As Object, ByVal parnrFinal As Object,
                                             ByVal parComplemento As Object, ByVal pardtInicial As Object, ByVal pardtFinal As Object, ByVal parAno As Object) As List(Of Dictionary(Of String, Object))
            ' Only the warehouse goes to SQL. The number, year and date filters below run in
            ' memory over every row that comes back.
            Dim vlcdAlmoxarifado As Integer = CInt(Val(CStr(If(parcdAlmoxarifado, 0))))
            Dim vlSQL As String
            Dim vlColuna As String
            Select Case parTipo
                Case "R"
                    vlSQL = "SELECT r.*, a.dsAlmoxarifado, l.dsLocalizacao FROM Requisicao r LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = r.cdAlmoxarifado" &
                            " LEFT JOIN Localizacao l ON l.cdLocalReduzido = r.cdLocalReduzido AND (l.dtAno = 0 OR l.dtAno = EXTRACT(YEAR FROM r.dtRequisicao))" &
                            " WHERE r.cdAlmoxarifado = @p0"
                    vlColuna = "nrRequisicao"
                Case "P"
                    vlSQL = "SELECT pd.*, a.dsAlmoxarifado FROM Pedido pd LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = pd.cdAlmoxarifado WHERE pd.cdAlmoxarifado = @p0"
                    vlColuna = "nrPedido"
                Case "E"
                    ' Receipts group the movements of operations 1 and 2 by receipt number. The
                    ' lowest document number stands in as nrRequisicao, which ItensDocumento does
                    ' not use for type E.
                    vlSQL = "SELECT m.cdAlmoxarifado, a.dsAlmoxarifado, m.nrRecibo, MIN(m.nrDocumento) AS nrRequisicao, MIN(m.dtMovimento) AS dtMovimento, MIN(m.cdOrgaoReduzido) AS cdOrgaoReduzido" &
                            " FROM Movimento m LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = m.cdAlmoxarifado WHERE m.cdAlmoxarifado = @p0 AND m.cdOperacao IN (1, 2)" &
                            " AND COALESCE(m.nrRecibo, '') <> '' GROUP BY m.cdAlmoxarifado, a.dsAlmoxarifado, m.nrRecibo"
                    vlColuna = "nrRecibo"
                Case "O"
                    vlSQL = modCMFD.SQL_CABECALHO_NOTA_RECEBIMENTO
                    vlColuna = "nrOrdemNota"
                Case Else
                    ' The return, transfer and adjustment types group their movements by document
                    ' number, and the operation codes come from OperacoesTipo.
                    vlSQL = "SELECT m.cdAlmoxarifado, a.dsAlmoxarifado, m.nrDocumento, MIN(m.dtMovimento) AS dtMovimento, MIN(m.cdFornecedor) AS cdFornecedor," &
                            " MIN(m.cdAlmoxarifadoDestino) AS cdAlmoxarifadoDestino, MIN(m.cdOrgaoReduzido) AS cdOrgaoReduzido" &
                            " FROM Movimento m LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = m.cdAlmoxarifado WHERE m.cdAlmoxarifado = @p0 AND m.cdOperacao IN (" & OperacoesTipo(parTipo) & ")" &
                            " GROUP BY m.cdAlmoxarifado, a.dsAlmoxarifado, m.nrDocumento"
                    vlColuna = "nrDocumento"
            End Select

            Dim vlDocumentos As New List(Of Dictionary(Of String, Object))
            Dim vlRecordset As DAORecordset = Nothing
            ' A failed query returns an empty list, which the caller reports as having no
            ' documents.
            If Not supCreateRecordsetParametros(vlSQL, vlRecordset, vlcdAlmoxarifado) Then Return vlDocumentos
            Dim vlDtInicial As Object = modCMConsulta.funData(pardtInicial)
            Dim vlDtFinal As Object = modCMConsulta.funData(pardtFinal)
            Dim vlAno As Integer = CInt(Val(CStr(If(parAno, 0))))
            Dim vlInicial As Double = Val(CStr(If(parnrInicial, "")))
            Dim vlFinal As Double = Val(CStr(If(parnrFinal, "")))
            ' A missing or zero final number makes the selection a single number.
            If vlFinal = 0 Then vlFinal = vlInicial
            Do While Not vlRecordset.EOF
                Dim vlLinha As Dictionary(Of String, Object) = LinhaDicionario(vlRecordset)
                Dim vlNumero As String = TextoCampo(vlLinha(vlColuna))
                ' A ordem de entrada da nota é por ano: o ano do recebimento completa o número.
                If parTipo = "O" AndAlso TypeOf vlLinha("dtMovimento") Is Date Then vlNumero &= "/" & Year(CDate(vlLinha("dtMovimento")))
                Dim vlPartes() As String = vlNumero.Split("/"c)
                Dim vlEscolhido As Boolean
                ' The date range is used only when both dates convert; otherwise the number range
                ' applies.
                If vlDtInicial IsNot Nothing AndAlso vlDtFinal IsNot Nothing Then
                    Dim vlData As Object = Nothing
                    ' The first of these columns that exists and is not null supplies the date, so
                    ' the loop exits with it still in vlData.
                    For Each vlNome As String In {"dtMovimento", "dtRequisicao", "dtEmissao"}
                        If vlLinha.TryGetValue(vlNome, vlData) AndAlso vlData IsNot Nothing AndAlso Not TypeOf vlData Is DBNull Then Exit For
                    Next
                    ' Both bounds are inclusive and are compared against the date part only, so
                    ' times on the last day still count.
                    vlEscolhido = vlData IsNot Nothing AndAlso Not TypeOf vlData Is DBNull AndAlso CDate(vlData).Date >= CDate(vlDtInicial) AndAlso CDate(vlData).Date <= CDate(vlDtFinal)
                Else
                    Dim vlValor As Double = Val(vlPartes(0))
                    ' Val("11/…") reads 11, so a range of 10 to 12 takes it. A year given as 0, or
                    ' a number with no slash part, skips the year test.
                    vlEscolhido = vlValor >= vlInicial AndAlso vlValor <= vlFinal AndAlso (vlAno = 0 OrElse vlPartes.Length < 2 OrElse Val(vlPartes(1)) = vlAno)
                    ' O número completo (com o ano) informado precisa ser o mesmo.
                    If vlEscolhido AndAlso CStr(If(parnrInicial, "")).Contains("/") AndAlso vlInicial = vlFinal Then vlEscolhido = vlNumero = Trim(CStr(parnrInicial))
                End If
                If vlEscolhido Then vlDocumentos.Add(vlLinha)
                vlRecordset.MoveNext()
            Loop
            vlRecordset.Close()
            ' Sorted by the numeric value of the number's leading part, which keeps 9 ahead of 10,
            ' unlike a sort on the text.
            vlDocumentos.Sort(Function(a, b) Val(TextoCampo(a(vlColuna))).CompareTo(Val(TextoCampo(b(vlColuna)))))
            Return vlDocumentos
        End Function

        ''' <summary>
        ''' Turns a document type into the list of operation codes that goes straight into the SQL
        ''' IN clause. R, E and any unknown type use the default "1, 2".
        ''' </summary>
        Private Function OperacoesTipo(ByVal parTipo As String) As String
            Select Case parTipo
                Case "D" : Return "3"
                Case "N" : Return "4"
                Case "T" : Return "5"
                Case "A" : Return "8, 9"
                Case Else : Return "1, 2"
            End Select
        End Function

        ''' <summary>Os itens do documento (linhas de movimento, ou os itens do pedido).</summary>
        Private Function ItensDocumento(ByVal parTipo As String, ByVal parDocumento As Dictionary(Of String, Object)) As List(Of Dictionary(Of String, Object))
            Dim vlcdAlmoxarifado As Object = parDocumento("cdAlmoxarifado")
            Dim vlSQL As String
            Dim vlNumero As Object
            Select Case parTipo
                ' Each query takes the same three parameters: the warehouse, the number as text,
                ' and a year.
                Case "R" : vlSQL = modCMFD.SQLItensDocumento("1, 2", "nrDocumento") : vlNumero = parDocumento("nrRequisicao")
                Case "E" : vlSQL = modCMFD.SQLItensDocumento("1, 2", "nrRecibo") : vlNumero = parDocumento("nrRecibo")
                Case "P" : vlSQL = modCMFD.SQL_ITENS_PEDIDO : vlNumero = parDocumento("nrPedido")
                Case "O" : vlSQL = modCMFD.SQL_ITENS_NOTA_RECEBIMENTO : vlNumero = parDocumento("nrOrdemNota")
                Case Else : vlSQL = modCMFD.SQLItensDocumento(OperacoesTipo(parTipo), "nrDocumento") : vlNumero = parDocumento("nrDocumento")
            End Select
            Dim vlItens As New List(Of Dictionary(Of String, Object))
            Dim vlRecordset As DAORecordset = Nothing
            ' Only "O" passes a real year, taken from the header's dtMovimento; the other types
            ' pass 0.
            If Not supCreateRecordsetParametros(vlSQL, vlRecordset, modCMConsulta.funInteiro(vlcdAlmoxarifado), modCMConsulta.funTexto(vlNumero),
                                                If(parTipo = "O", Year(CDate(parDocumento("dtMovimento"))), 0)) Then Return vlItens
            Dim vlSequencia As Integer = 0
            Do While Not vlRecordset.EOF
                vlSequencia += 1
                Dim vlLinha As Dictionary(Of String, Object) = LinhaDicionario(vlRecordset)
                ' Items are numbered 1, 2, 3… in the order the query returns them, and any nrItem
                ' column from SQL is overwritten.
                vlLinha("nrItem") = vlSequencia
                ' A quantidade do item conforme a operação (entrada ou saída).
                If Not vlLinha.ContainsKey("qtdeMaterial") Then
                    Dim vlEntrada As Object = Nothing, vlSaida As Object = Nothing
                    vlLinha.TryGetValue("qtdeEntrada", vlEntrada)
                    vlLinha.TryGetValue("qtdeSaida", vlSaida)
                    vlLinha("qtdeMaterial") = If(DecimalCampo(vlSaida) <> 0, DecimalCampo(vlSaida), DecimalCampo(vlEntrada))
                End If
                vlItens.Add(vlLinha)
                vlRecordset.MoveNext()
            Loop
            vlRecordset.Close()
            ' The total is the quantity times vlCustoItem for each item that has a cost column.
            ' Items without one add nothing, and without such a column the total is 0.
            Dim vlTotal As Decimal = 0
            For Each vlItem As Dictionary(Of String, Object) In vlItens
                Dim vlValor As Object = Nothing
                If vlItem.TryGetValue("vlCustoItem", vlValor) Then vlTotal += DecimalCampo(vlItem("qtdeMaterial")) * DecimalCampo(vlValor)
            Next
            ' These values are stored in the header dictionary so layout fields named
            ' vlTotalDocumento and qtdeItens can print them on every page.
            parDocumento("vlTotalDocumento") = vlTotal
            parDocumento("qtdeItens") = vlItens.Count
            Return vlItens
        End Function

        Private Function LinhaDicionario(ByVal parRecordset As DAORecordset) As Dictionary(Of String, Object)
            ' Keys ignore case, so layout identifications match column names in any
            ' capitalisation. When two columns share a name, the later one wins.
            Dim vlLinha As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For vlIndice As Integer = 0 To parRecordset.Fields.Count - 1
                vlLinha(parRecordset.Fields(vlIndice).Name) = parRecordset.Fields(vlIndice).Value
            Next
            Return vlLinha
        End Function

        ''' <summary>
        ''' Only trailing spaces are removed, which strips the padding of fixed-width columns and
        ''' keeps leading spaces.
        ''' </summary>
        Private Function TextoCampo(ByVal parValor As Object) As String
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return ""
            Return CStr(parValor).TrimEnd()
        End Function

        Private Function DecimalCampo(ByVal parValor As Object) As Decimal
            ' Null or non-numeric values count as 0, so missing quantities or costs add nothing to
            ' the totals.
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull OrElse Not IsNumeric(parValor) Then Return 0
            Return CDec(parValor)
        End Function

#End Region

    End Module

End Namespace
