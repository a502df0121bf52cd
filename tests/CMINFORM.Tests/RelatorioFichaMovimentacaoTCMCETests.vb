Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Prestação de contas > Ficha de Movimentação TCM/CE (mnuFichaMovimentacaoTCMCE):
''' for each warehouse and material, the balance before the period, each movement of the period
''' (entry or exit, quantity, value, operation, document, requester or supplier) and the balance
''' at its end. The entry is enabled only for an entity of Ceará, which the tests' entity is not:
''' the tests make it one (Sessao.Entidade) and click the entry.
''' </summary>
Public Class RelatorioFichaMovimentacaoTCMCETests

    ''' <summary>
    ''' A note 501 dated the first day of last month brings 10 at 2,50 (25,00), and a requisition
    ''' 601 today takes 3 at 2,50 (7,50), leaving 7 worth 17,50. The period typed starts on the
    ''' second day of last month, so the note falls before the period and becomes the opening
    ''' balance. The requisition is then the period's only movement.
    ''' </summary>
    <Fact>
    Public Sub ImprimeSaldoInicialMovimentosESaldoFinal()
        ' These are declared outside the lambda so that the assertions, which run after
        ' Sessao.ComDados returns, can read what the lambda set.
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locEsperado As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Sessao.Entidade(locDados, "CE", locMdi.mnuFichaMovimentacaoTCMCE)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' This is the first day of the month before today's: on 15 March it is
                            ' 1 February, and in January AddMonths(-1) rolls back to 1 December of
                            ' the year before.
                            Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                            ' The movement row is found by the number that locDados.Nota returns,
                            ' and it is given the balance after the note: 10 at 2,50 gives 25.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 10, sldValor = 25 WHERE nrLancamento = @p0", locDados.Nota(locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"), "501", locMesPassado, locPapel, 10, 2.5D))
                            ' The requisition's row carries the balance left after it: 10 − 3 = 7
                            ' and 25 − 3 × 2,50 = 17,50, which the expected final balance repeats.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 7, sldValor = 17.5 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmox, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D))
                            ' The exit line is marked S and carries 3,00 and 7,50, and the period
                            ' heading shows the dates typed, from the second of last month to
                            ' today.
                            locEsperado = {"Período de: " & locMesPassado.AddDays(1).ToString("dd/MM/yyyy") & " até: " & Today.ToString("dd/MM/yyyy"),
                                           "Almoxarifado ALMOXARIFADO DE TESTE",
                                           "Material - " & locPapel & " PAPEL A4 DE TESTE",
                                           "Saldo Inicial Quantidade: 10,00 Valor: 25,00",
                                           Today.ToString("dd/MM/yyyy") & " S 3,00 7,50 Requisição 601 ORGAO DE TESTE",
                                           "Saldo Final Quantidade: 7,00 Valor: 17,50"}

                            locLinhas = Sessao.Imprime(Of FrmFichaMovimentoTCMCE)(locMdi.mnuFichaMovimentacaoTCMCE, locMensagens,
                                Sub(locForm)
                                    ' Dates are typed as ddMMyyyy with no separators. Starting on
                                    ' AddDays(1) is what keeps the note, dated on the first, out
                                    ' of the period.
                                    Sessao.Preenche(locForm, locForm.mskDtInicial, locMesPassado.AddDays(1).ToString("ddMMyyyy"),
                                                    locForm.mskDtFinal, Today.ToString("ddMMyyyy"), locForm.mskCdAlmoxarifado, CStr(locAlmox),
                                                    locForm.mskClassificacao)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The filter keeps only the expected lines and any line with Nota Fiscal. If the note
        ' before the period were listed as a movement, its line would make the arrays differ.
        Assert.Equal(locEsperado, locLinhas.Where(Function(l) locEsperado.Contains(l) OrElse l.Contains("Nota Fiscal")).ToArray())
    End Sub

    ''' <summary>
    ''' The screen's refusals: a final date after today, a final date alone, an initial date after
    ''' the final one, and a period without movements (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaDatasForaDeOrdemESemMovimento()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Sessao.Entidade(locDados, "CE", locMdi.mnuFichaMovimentacaoTCMCE)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")

                            locRelatorio = Sessao.Imprime(Of FrmFichaMovimentoTCMCE)(locMdi.mnuFichaMovimentacaoTCMCE, locMensagens,
                                Sub(locForm)
                                    ' A final date of tomorrow draws the first message, that the
                                    ' final date cannot be after today.
                                    Sessao.Digita(locForm, locForm.mskDtFinal, Today.AddDays(1).ToString("ddMMyyyy"), locForm.mskCdAlmoxarifado)
                                    ' The final date becomes yesterday while the initial date is
                                    ' still blank, so the Imprime pressed next draws the refusal
                                    ' of a final date alone.
                                    Sessao.Preenche(locForm, locForm.mskDtFinal, Today.AddDays(-1).ToString("ddMMyyyy"),
                                                    locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskClassificacao)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' An initial date of today, after yesterday's final date, is
                                    ' refused with the third message.
                                    Sessao.Digita(locForm, locForm.mskDtInicial, Today.ToString("ddMMyyyy"), locForm.mskDtFinal)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' Both dates are now yesterday, a valid period in which this
                                    ' warehouse has no movement, so the print that follows finds
                                    ' nothing to list and produces no lines.
                                    Sessao.Digita(locForm, locForm.mskDtInicial, Today.AddDays(-1).ToString("ddMMyyyy"), locForm.mskDtFinal)
                                End Sub)
                        End Sub)

        Assert.Equal({"A data final não pode ser maior que a data corrente.",
                      "Não é permitida a emissão do relatório somente com a data final preenchida.",
                      "A data inicial não pode ser maior que a data final.",
                      "Não existem movimentações a serem listadas."}, locMensagens)
        Assert.Empty(locRelatorio)
    End Sub

    ''' <summary>
    ''' A material moved in two warehouses is headed in each: its name, its opening balance and the
    ''' column heading are printed again under the second warehouse.
    ''' </summary>
    <Fact>
    Public Sub RepeteOMaterialNoSegundoAlmoxarifado()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locEsperado As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Sessao.Entidade(locDados, "CE", locMdi.mnuFichaMovimentacaoTCMCE)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locSegundo = locDados.Almoxarifado("SEGUNDO ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                            ' Both notes are dated on the first day of last month, which is also
                            ' the first day of the period typed below. Each is therefore a
                            ' movement of the period with no balance before it, hence the zero
                            ' opening balances.
                            locDados.Nota(locAlmox, locFornecedor, "501", locMesPassado, locPapel, 10, 2.5D)
                            locDados.Nota(locSegundo, locFornecedor, "502", locMesPassado, locPapel, 4, 2.5D)
                            Dim locMaterial = "Material - " & locPapel & " PAPEL A4 DE TESTE"
                            Dim locInicial = "Saldo Inicial Quantidade: 0,00 Valor: 0,00"
                            Dim locColunas = "Data E/S Quantidade Valor Operação Nr.Documento Requisitante/Fornecedor/Almoxarifado"
                            locEsperado = {"Almoxarifado ALMOXARIFADO DE TESTE", locMaterial, locInicial, locColunas,
                                           "Almoxarifado SEGUNDO ALMOXARIFADO DE TESTE", locMaterial, locInicial, locColunas}

                            locLinhas = Sessao.Imprime(Of FrmFichaMovimentoTCMCE)(locMdi.mnuFichaMovimentacaoTCMCE, locMensagens,
                                Sub(locForm)
                                    ' The warehouse code is left blank, and the expected lines
                                    ' show that both warehouses are then printed.
                                    Sessao.Preenche(locForm, locForm.mskDtInicial, locMesPassado.ToString("ddMMyyyy"),
                                                    locForm.mskDtFinal, Today.ToString("ddMMyyyy"), locForm.mskCdAlmoxarifado, "",
                                                    locForm.mskClassificacao)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' The filter keeps duplicates, so the material, opening-balance and column lines must each
        ' appear twice, under the two warehouse headings and in that order.
        Assert.Equal(locEsperado, locLinhas.Where(Function(l) locEsperado.Contains(l)).ToArray())
    End Sub

End Class
