Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Movimento (mnuConsultaMovimento, frmConsultaMovimento): the movements of a warehouse in a period, of the chosen operations.</summary>
Public Class ConsultaMovimentoTests

    ''' <summary>
    ''' One note of 10 at 2,5 and one delivery of 4 fall on the 1st of the month. A second note,
    ''' dated the day before, lies outside the period and must be left out. Both rows are expected
    ''' in order, with the note first.
    ''' </summary>
    <Fact>
    Public Sub ListaOsMovimentosDoPeriodo()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            Dim locNota = locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 10, 2.5D)
                            Dim locEntrega = locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locPapel, 4, 2.5D)
                            ' Before the period: not listed.
                            locDados.Nota(locAlmox, locFornecedor, "99", locDia.AddDays(-1), locPapel, 1, 2.5D)
                            Dim locUG = locDados.UnidadeGestora
                            ' The columns run launch number, management unit, warehouse, date,
                            ' material, supplier, document, operation, quantity, unit cost and
                            ' value. 123/1 joins the note number and series, and 25,00 is 10 ×
                            ' 2,5.
                            locEsperadas.Add(locNota & "|" & locUG & "|" & locAlmox & "|" & locDia.ToString("dd/MM/yyyy") & "|" & locPapel & "|" & locFornecedor & "|123/1|Nota de Compra|10,0000|2,5000|25,00")
                            ' A delivery has no supplier, which shows as 0, and its document is
                            ' the requisition number. 10,00 is 4 × 2,5.
                            locEsperadas.Add(locEntrega & "|" & locUG & "|" & locAlmox & "|" & locDia.ToString("dd/MM/yyyy") & "|" & locPapel & "|0|7/" & Today.Year & "|Entrega Material|4,0000|2,5000|10,00")

                            Sessao.NaTela(Of frmConsultaMovimento)(locMdi.mnuConsultaMovimento, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskPeriodoInicial, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskPeriodoFinal, Today.ToString("ddMMyyyy"), locForm.chkEntradas)
                                    ' Preenche ended on chkEntradas, so the boxes are set directly
                                    ' afterwards: entries, exits and original movements are all
                                    ' wanted.
                                    locForm.chkEntradas.Value = 1
                                    locForm.chkSaidas.Value = 1
                                    locForm.chkOriginais.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' All eleven columns are compared, so the row layout must
                                    ' match exactly.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMovimentos, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    ''' <summary>
    ''' The period is inverted (today to yesterday), and entries and exits are both unchecked. One
    ''' press of Consulta must give two messages, with the date error first, so the checks do not
    ''' stop at the first failure.
    ''' </summary>
    <Fact>
    Public Sub RecusaPeriodoInvertidoENenhumaOperacao()
        Dim locMensagens() As String = Nothing
        ' Tela with Inicia starts the program without test data, since these checks need none.
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Sessao.NaTela(Of frmConsultaMovimento)(locMdi.mnuConsultaMovimento, locMensagens,
                            Sub(locForm)
                                Sessao.Preenche(locForm, locForm.mskPeriodoInicial, Today.ToString("ddMMyyyy"),
                                                locForm.mskPeriodoFinal, Today.AddDays(-1).ToString("ddMMyyyy"), locForm.chkEntradas)
                                locForm.chkEntradas.Value = 0
                                locForm.chkSaidas.Value = 0
                                Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            End Sub)
                    End Sub)

        ' The order of the two messages is part of what is asserted.
        Assert.Equal({"Data inicial não pode ser maior que data final!", "Deve ser selecionado pelo menos um tipo de operação."}, locMensagens)
    End Sub

    ''' <summary>
    ''' A note reversed today is built by hand. Its row is copied into MovimentoEstorno with today's
    ''' date and a justification, then deleted from Movimento. With original and reversed movements
    ''' both checked, the same launch number must appear twice: the original on the 1st and its
    ''' reversal today, each with quantity 10 and value 25,00.
    ''' </summary>
    <Fact>
    Public Sub ComOsEstornadosMostraOOriginalEOEstorno()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' A note entered on the 1st and reversed today: the movement moves to MovimentoEstorno.
                            Dim locNota = locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 10, 2.5D)
                            ' This copy must run before the DELETE below, because it selects the
                            ' row from Movimento by launch number.
                            Cadastros.Executa("INSERT INTO MovimentoEstorno (nrLancamento, cdAlmoxarifado, cdMaterial, dtMovimento, cdOperacao, nrDocumento, nrNota, nrSerie, nrRecibo, cdFornecedor, qtdeEntrada, qtdeSaida, vlCustoItem, vlCustoMedio, dtEstorno, dsJustificativaEstorno)" &
                                              " SELECT nrLancamento, cdAlmoxarifado, cdMaterial, dtMovimento, cdOperacao, nrDocumento, nrNota, nrSerie, nrRecibo, cdFornecedor, qtdeEntrada, qtdeSaida, vlCustoItem, vlCustoMedio, @p1, 'NOTA LANCADA EM DUPLICIDADE' FROM Movimento WHERE nrLancamento = @p0", locNota, Today)
                            Cadastros.Executa("DELETE FROM Movimento WHERE nrLancamento = @p0", locNota)
                            locEsperadas.Add(locNota & "|" & locDia.ToString("dd/MM/yyyy") & "|123/1|Nota de Compra|10,0000|25,00")
                            locEsperadas.Add(locNota & "|" & Today.ToString("dd/MM/yyyy") & "|123/1|Estorno de Nota de Compra|10,0000|25,00")

                            Sessao.NaTela(Of frmConsultaMovimento)(locMdi.mnuConsultaMovimento, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskPeriodoInicial, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskPeriodoFinal, Today.ToString("ddMMyyyy"), locForm.chkEntradas)
                                    locForm.chkEntradas.Value = 1
                                    locForm.chkSaidas.Value = 1
                                    locForm.chkOriginais.Value = 1
                                    ' Both boxes are checked so that the original row and its
                                    ' reversal are listed together.
                                    locForm.chkEstornados.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Only launch number, date, document, operation, quantity and
                                    ' value are compared.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMovimentos, 1, 4, 7, 8, 9, 11))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

    ''' <summary>
    ''' A write-off of unusable items (operation 15) of 1 of 3 papers bought at 1,00 and 2,00: the
    ''' recalculation values it at the average of the moment (1,3333), as its value (1,33) is,
    ''' while the average after it is 1,335.
    ''' </summary>
    <Fact>
    Public Sub BaixaDeInservivelMostraOCustoDoItem()
        Dim locLinhas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' The two notes give 2 papers at 1,00 and 1 at 2,00. That makes 3
                            ' units worth 4,00, an average of 1,3333.
                            locDados.Nota(locAlmox, locFornecedor, "123", locDia, locPapel, 2, 1D)
                            locDados.Nota(locAlmox, locFornecedor, "124", locDia, locPapel, 1, 2D)
                            ' Operation 15 writes off 1 unit with a cost of 0, and the
                            ' recalculation fills in the cost. 1 × 1,3333 rounds to 1,33, which
                            ' leaves 2 units worth 2,67 and an average of 1,335.
                            locDados.Movimento(locAlmox, locPapel, 15, locDia, 1, 0D, "nrDocumento", "1/" & Today.Year, "nrBaixaInservivel", "1/" & Today.Year)
                            Dim locMensagem As String = ""
                            ' The recalculation starts on the 1st, so it covers all three
                            ' movements. If it returns False, its message becomes the assertion
                            ' text.
                            Assert.True(CM.Comum.modRECALC.funRecalculaMovimento(locAlmox, locPapel, locDia, locMensagem), locMensagem)

                            Sessao.NaTela(Of frmConsultaMovimento)(locMdi.mnuConsultaMovimento, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskPeriodoInicial, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskPeriodoFinal, Today.ToString("ddMMyyyy"), locForm.chkEntradas)
                                    ' With entries off and write-offs on, only the operation 15
                                    ' row remains, so exactly one line is expected.
                                    locForm.chkEntradas.Value = 0
                                    locForm.chkBaixaInserviveis.Value = 1
                                    locForm.chkOriginais.Value = 1
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Columns 9, 10 and 11 are quantity, unit cost and value.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMovimentos, 9, 10, 11))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal({"1,0000|1,3333|1,33"}, locLinhas)
    End Sub

End Class
