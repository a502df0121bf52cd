Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Documentos (frmRelatorioVariavel): the reprint of each kind of document of the
''' movement (requisição, recibo, devolução de entrega, devolução de nota, transferência, pedido,
''' acerto, nota de recebimento) over a period, by the formatted document (parameter inImprime* 2): the document
''' holds the rows of the one written in the period.
''' </summary>
Public Class RelatorioVariavelTests

    <Fact>
    Public Sub CadaEntradaReimprimeSeusDocumentosDoPeriodo()
        Dim locDocumentos As New Dictionary(Of String, List(Of String))
        Dim locMensagens As New Dictionary(Of String, String())
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The second warehouse serves only as the transfer's destination.
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locOutro = locDados.Almoxarifado("OUTRO ALMOXARIFADO DE TESTE")
                            Dim locMaterial = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            ' Each document gets its own number, 71 to 78. The number in each
                            ' expected document therefore names the movement it came from.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "71", Today, locMaterial, 3, 2.5D)
                            ' This movement carries recibo 72 and the requisitante. Together with
                            ' the Recibo row below, it is what the recibo reprint finds.
                            locDados.Movimento(locAlmoxarifado, locMaterial, 1, Today, 4, 2.5D, "nrDocumento", "72", "nrRecibo", "72", "cdOrgaoReduzido", locRequisitante)
                            ' This Recibo header matches movement 72: same warehouse, number and
                            ' local, with today's date for both movement and recibo.
                            Cadastros.Executa("INSERT INTO Recibo (cdAlmoxarifado, nrRecibo, cdLocalReduzido, nrRequisicao, dtMovimento, dtRecibo) VALUES (@p0, '72', @p1, '72', @p2, @p2)", locAlmoxarifado, locRequisitante, Today)
                            ' Operation 3, number 73, is what the D document must show, with its
                            ' quantity 1 as an entry.
                            locDados.Movimento(locAlmoxarifado, locMaterial, 3, Today, 1, 2.5D, "nrDocumento", "73", "cdOrgaoReduzido", locRequisitante)
                            ' Operation 4, number 74, with the supplier, feeds the N document,
                            ' with 2 as an exit.
                            locDados.Movimento(locAlmoxarifado, locMaterial, 4, Today, 2, 2.5D, "nrDocumento", "74", "cdFornecedor", locFornecedor)
                            ' Operation 5, number 75, goes from this warehouse to the other and
                            ' feeds the T document, with 6 as an exit.
                            locDados.Movimento(locAlmoxarifado, locMaterial, 5, Today, 6, 2.5D, "nrDocumento", "75", "cdAlmoxarifadoOrigem", locAlmoxarifado, "cdAlmoxarifadoDestino", locOutro)
                            ' Pedido 76 for 8 units feeds the P document, which checks the
                            ' quantity asked.
                            locDados.Pedido(locAlmoxarifado, "76", Today, locRequisitante, locMaterial, 8, 0)
                            ' Operation 8, number 77, has no counterpart. It feeds the A document,
                            ' with 9 as an entry.
                            locDados.Movimento(locAlmoxarifado, locMaterial, 8, Today, 9, 2.5D, "nrDocumento", "77")
                            ' The nota is worth 10 × 2,50 = 25,00, which the O document shows as
                            ' vltotalnota.
                            locDados.Nota(locAlmoxarifado, locFornecedor, "78", Today, locMaterial, 10, 2.5D)
                            ' The order number set here, 78, is what nrordemnota must show.
                            Cadastros.Executa("UPDATE NotaFiscal SET nrOrdemNota = 78 WHERE cdAlmoxarifado = @p0", locAlmoxarifado)

                            ' Entry, its print parameter, the document kind chosen and what its document must hold.
                            Dim locEntradas = {Tuple.Create(CType(locMdi.mnuRequisicaoR, Windows.Forms.ToolStripItem), "inImprimeRequisicao", 0, "R"),
                                               Tuple.Create(CType(locMdi.mnuReciboR, Windows.Forms.ToolStripItem), "inImprimeRecibo", 0, "E"),
                                               Tuple.Create(CType(locMdi.mnuEntregaR, Windows.Forms.ToolStripItem), "inImprimeDevRequisicao", -1, "D"),
                                               Tuple.Create(CType(locMdi.mnuDevolucaoR, Windows.Forms.ToolStripItem), "inImprimeDevNota", -1, "N"),
                                               Tuple.Create(CType(locMdi.mnuTransferenciaR, Windows.Forms.ToolStripItem), "inImprimeTransferencia", -1, "T"),
                                               Tuple.Create(CType(locMdi.mnuPedidoR, Windows.Forms.ToolStripItem), "inImprimePedido", 0, "P"),
                                               Tuple.Create(CType(locMdi.mnuAcertoR, Windows.Forms.ToolStripItem), "inImprimeAcerto", 0, "A"),
                                               Tuple.Create(CType(locMdi.mnuReeNotaRecebimento, Windows.Forms.ToolStripItem), "inImprimeNotaRecebimento", 0, "O")}
                            ' Each entry sets its own parameter to 2, the formatted document.
                            ' Parameters set by earlier entries stay at 2 for the later ones.
                            For Each locEntrada In locEntradas
                                locDados.Parametro(locEntrada.Item2, "2")
                                ' The count is taken per entry, so each entry's messages are kept
                                ' apart.
                                Dim locInicio = Sessao.Mensagens.Count
                                Dim locForm = Sessao.Abre(Of FrmRelatorioVariavel)(locEntrada.Item1)
                                Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.cboTipoDocumento)
                                ' An index of -1 skips the choice and keeps whatever the screen
                                ' selected on opening.
                                If locEntrada.Item3 >= 0 Then locForm.cboTipoDocumento.SelectedIndex = locEntrada.Item3
                                Sessao.Preenche(locForm, locForm.mskPeriodo0, Today.ToString("dd/MM/yyyy"),
                                                locForm.mskPeriodo1, Today.ToString("dd/MM/yyyy"), locForm.sbbButtonBar)
                                Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                ' The document and its messages are stored under the tuple's
                                ' letter, which the expected table below uses as its key.
                                locDocumentos(locEntrada.Item4) = Sessao.Relatorio()
                                locMensagens(locEntrada.Item4) = Sessao.MensagensDesde(locInicio)
                                locForm.Close()
                            Next
                        End Sub)

        ' Only prefixes are checked. A trailing comma, as in "qtdesaida: 3,", pins the integer
        ' part and leaves the decimals free.
        Dim locEsperado As New Dictionary(Of String, String()) From {
            {"R", {"nrrequisicao: 71", "dsmaterial: PAPEL A4 DE TESTE", "qtdesaida: 3,"}},
            {"E", {"nrrecibo: 72", "dsmaterial: PAPEL A4 DE TESTE", "qtdesaida: 4,"}},
            {"P", {"nrpedido: 76", "dsmaterial: PAPEL A4 DE TESTE", "qtdepedida: 8"}},
            {"D", {"nrdocumento: 73", "dsmaterial: PAPEL A4 DE TESTE", "qtdeentrada: 1,"}},
            {"N", {"nrdocumento: 74", "dsmaterial: PAPEL A4 DE TESTE", "qtdesaida: 2,"}},
            {"T", {"nrdocumento: 75", "dsmaterial: PAPEL A4 DE TESTE", "qtdesaida: 6,"}},
            {"A", {"nrdocumento: 77", "dsmaterial: PAPEL A4 DE TESTE", "qtdeentrada: 9,"}},
            {"O", {"nrordemnota: 78", "vltotalnota: 25,00", "qtdeentrada: 10,"}}}
        For Each locDocumento In locEsperado
            ' Every entry must have printed without any message, whether refusal or notice.
            Assert.Empty(locMensagens(locDocumento.Key))
            For Each locLinha In locDocumento.Value
                ' Each expected prefix must start some line of that document, in any order.
                Assert.Contains(locDocumentos(locDocumento.Key), Function(l) l.StartsWith(locLinha))
            Next
        Next
    End Sub

    ''' <summary>
    ''' The reprint by the entity's own layout (parameter inImprimeRequisicao 1, the layout cdRequisicao)
    ''' as Parâmetros\Formulários saves it, of the fields the product ships: each at its line and
    ''' column, the items one a line in the lines kept for them, the document's value.
    ''' </summary>
    <Fact>
    Public Sub ReimprimeARequisicaoNoLeiauteDaEntidade()
        Dim locDocumento As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locPapel, locCaneta As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locCaneta = locDados.Material("CANETA DE TESTE")
                            ' Two items go under the same requisition 71. The paper is 3 × 2,50 =
                            ' 7,50 and the pen 2 × 1,25 = 2,50, together the 10,00 checked as the
                            ' document's value.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "71", Today, locPapel, 3, 2.5D)
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "71", Today, locCaneta, 2, 1.25D)
                            locDados.Parametro("cdRequisicao", CStr(locDados.Formulario("R", "nrRequisicao", 0, 0, 1, "dtRequisicao", 0, 20, 1, "dsLocalizacao", 1, 0, 1,
                                                                                          "cdMaterial", 3, 0, 3, "dsMaterial", 3, 9, 3, "sgUnidadeMedida", 3, 60, 3, "qtdeMaterial", 3, 66, 3,
                                                                                          "vlTotalDocumento", 7, 64, 1)))
                            locDados.Parametro("inImprimeRequisicao", "1")
                            Sessao.NaTela(Of FrmRelatorioVariavel)(locMdi.mnuRequisicaoR, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.cboTipoDocumento)
                                    locForm.cboTipoDocumento.SelectedIndex = 0
                                    Sessao.Preenche(locForm, locForm.mskPeriodo0, Today.ToString("dd/MM/yyyy"), locForm.mskPeriodo1, Today.ToString("dd/MM/yyyy"), locForm.sbbButtonBar)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' These are the layout's printed lines, of which the check
                                    ' skips the first two.
                                    locDocumento = Sessao.Relatorio(True)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal({"71".PadRight(20) & Today.ToString("dd/MM/yyyy"), "ORGAO DE TESTE", "",
                      CStr(locCaneta).PadLeft(8) & " " & "CANETA DE TESTE".PadRight(51) & "UT".PadRight(6) & "2,00".PadLeft(12),
                      CStr(locPapel).PadLeft(8) & " " & "PAPEL A4 DE TESTE".PadRight(51) & "UT".PadRight(6) & "3,00".PadLeft(12),
                      "", "", "10,00".PadLeft(78)}, locDocumento.Skip(2).Take(8))
    End Sub

    ''' <summary>
    ''' The nota de recebimento reprinted by its order number in the year (parameter
    ''' inImprimeNotaRecebimento 1, the layout cdNotaRecebimento) on a layout of shipped fields: the
    ''' nota's fields and its item at their places, the total by the mask #0.00 its field was saved with.
    ''' </summary>
    <Fact>
    Public Sub ReimprimeANotaDeRecebimentoPelaOrdemNoLeiauteDaEntidade()
        Dim locDocumento As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locFornecedor, locPapel As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' Five hundred units at 2,50 make the 1250,00 total.
                            locDados.Nota(locAlmoxarifado, locFornecedor, "5501", Today, locPapel, 500, 2.5D)
                            ' The order number 3 set here is what the reprint selects by.
                            Cadastros.Executa("UPDATE NotaFiscal SET nrOrdemNota = 3 WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                            locDados.Parametro("cdNotaRecebimento", CStr(locDados.Formulario("O", "nrNota", 0, 0, 1, "nrOrdemNota", 0, 20, 1, "dtEmissao", 0, 30, 1, "cdFornecedor", 1, 0, 1,
                                                                                               "cdMaterial", 3, 0, 3, "dsMaterial", 3, 9, 3, "qtdeMaterial", 3, 60, 3, "vlTotalNota", 5, 64, 1)))
                            locDados.Parametro("inImprimeNotaRecebimento", "1")
                            Sessao.NaTela(Of FrmRelatorioVariavel)(locMdi.mnuReeNotaRecebimento, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.cboTipoDocumento)
                                    locForm.cboTipoDocumento.SelectedIndex = 0
                                    ' optNumero selects by number. The range 3 to 3 then picks the
                                    ' nota by its order number 3, not by its nota number 5501.
                                    locForm.optNumero.Checked = True
                                    Sessao.Preenche(locForm, locForm.txtnrDocumento0, "3", locForm.txtnrDocumento1, "3", locForm.sbbButtonBar)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    locDocumento = Sessao.Relatorio(True)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The order number is right-aligned in 6 from column 20 and padded up to the date at
        ' column 30. The supplier code is right-aligned in 8. The total, saved with mask #0.00,
        ' comes out as 1250,00 without grouping and ends at column 78.
        Assert.Equal({"5501".PadRight(20) & "3".PadLeft(6).PadRight(10) & Today.ToString("dd/MM/yyyy"), CStr(locFornecedor).PadLeft(8), "",
                      CStr(locPapel).PadLeft(8) & " " & "PAPEL A4 DE TESTE".PadRight(51) & "500,00".PadLeft(12),
                      "", "1250,00".PadLeft(78)}, locDocumento.Skip(2).Take(6))
    End Sub

    ''' <summary>Reemissão de Nota de Recebimento chosen while the Pedido screen is open: the nota's own screen opens.</summary>
    <Fact>
    Public Sub NotaDeRecebimentoAbreSuaTelaComOPedidoAberto()
        Dim locTitulos As New List(Of String)
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Two screens of the same class are opened from two entries, with the
                            ' first still open when the second is asked for.
                            Dim locPedido = Sessao.Abre(Of FrmRelatorioVariavel)(locMdi.mnuPedidoR)
                            Dim locNota = Sessao.Abre(Of FrmRelatorioVariavel)(locMdi.mnuReeNotaRecebimento)
                            locTitulos.Add(locPedido.Text)
                            locTitulos.Add(locNota.Text)
                            locNota.Close()
                            locPedido.Close()
                        End Sub)

        ' The distinct titles show that the second entry opened its own screen and left the Pedido
        ' screen's title as it was.
        Assert.Equal({"Pedido de Compra", "Nota de Recebimento"}, locTitulos)
    End Sub

End Class
