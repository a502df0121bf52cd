Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Livro Razão (mnuLivroRazao): for each consumption material, its movements of the
''' period, each with its date, the operation's name, the document, the quantity in or out and
''' the stock after it.
''' </summary>
Public Class RelatorioLivroRazaoTests

    <Fact>
    Public Sub ImprimeOsMovimentosDoMaterialComOEstoque()
        ' Declared outside the ComDados lambda so that the printed lines, collected messages and
        ' expected text built inside it can still be checked once ComDados has returned.
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locEsperado As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' First day of the previous month, so the note falls inside a period
                            ' ending today whatever today's day is; if today is in March, the
                            ' period starts on the 1st of February.
                            Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                            ' Nota's return value is used as the movement's nrLancamento, and that
                            ' movement's stored balance is set to 10 after its 10 units come in;
                            ' the report must show this figure in its stock column.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 10 WHERE nrLancamento = @p0", locDados.Nota(locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"), "501", locMesPassado, locPapel, 10, 2.5D))
                            ' The requisition of 3 units today gets a stored balance of 7, that is
                            ' 10 − 3, which the second movement line must carry.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 7 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmox, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D))
                            ' The note line reads 10 in, 0 out and stock 10; the requisition line
                            ' reads 0 in, 3 out and stock 7; quantities print with four decimals
                            ' and a decimal comma.
                            locEsperado = {"Período.........: " & locMesPassado.ToString("dd/MM/yyyy") & " até " & Today.ToString("dd/MM/yyyy"),
                                           "Almoxarifado....: " & locAlmox & "-ALMOXARIFADO DE TESTE",
                                           locPapel & " - PAPEL A4 DE TESTE",
                                           locMesPassado.ToString("dd/MM/yyyy") & " Nota Fiscal 501 10,0000 0,0000 0,0000 10,0000 _______________",
                                           Today.ToString("dd/MM/yyyy") & " Requisição 601 0,0000 3,0000 0,0000 7,0000 _______________"}

                            locLinhas = Sessao.Imprime(Of frmLivroRazao)(locMdi.mnuLivroRazao, locMensagens,
                                Sub(locForm)
                                    ' The period runs from the note's day through today, typed
                                    ' into the masked date fields as eight digits with no
                                    ' separators.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, locMesPassado.ToString("ddMMyyyy"),
                                                    locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.mskUnidadeGestora)
                                    ' The warehouse code is typed as text; the heading prints it
                                    ' as code, hyphen and description.
                                    Sessao.Digita(locForm, locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskClassificacao)
                                End Sub)
                        End Sub)

        ' Compares the expected lines with the printed ones, together with the messages collected
        ' while printing.
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' The screen's refusals: a final date before the initial one, a material that is not for
    ''' consumption, and a period without movements (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaPeriodoInvertidoBemESemMovimento()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locBem = locDados.Material("MESA DE TESTE", 2)

                            locRelatorio = Sessao.Imprime(Of frmLivroRazao)(locMdi.mnuLivroRazao, locMensagens,
                                Sub(locForm)
                                    ' Final date one day before the initial one, which gives the
                                    ' first expected message.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"),
                                                    locForm.mskdtFinal, Today.AddDays(-1).ToString("ddMMyyyy"), locForm.mskUnidadeGestora)
                                    ' Retyping today as the final date makes a valid one-day
                                    ' period, so the form can move on to the material field.
                                    Sessao.Digita(locForm, locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.mskUnidadeGestora)
                                    ' The material created with the extra argument 2 is refused
                                    ' with the second message.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locBem), locForm.mskCdAlmoxarifado)
                                    ' Clearing the material and choosing the warehouse leaves a
                                    ' filter with no movements, since this test records none,
                                    ' which gives the third message.
                                    Sessao.Preenche(locForm, locForm.mskcdMaterial, "", locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskClassificacao)
                                End Sub)
                        End Sub)

        ' The messages are expected in the same order as the steps that raise them.
        Assert.Equal({"Data final não pode ser menor que a data inicial!", "Produto não é material de consumo.", "Não existe movimento para esse filtro!"}, locMensagens)
        ' With every attempt refused, nothing is printed.
        Assert.Empty(locRelatorio)
    End Sub

    ''' <summary>
    ''' In description order, two materials of one description keep one block each: the movements of
    ''' each stay under its own heading, whatever their dates.
    ''' </summary>
    <Fact>
    Public Sub MateriaisDeMesmaDescricaoFicamCadaUmEmSeuBloco()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locEsperado As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' A second material with the very same description, so sorting by
                            ' description alone cannot tell the two apart.
                            Dim locOutro = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                            ' The notes on three consecutive days alternate between the materials
                            ' (first, other, first), so ordering by date within the description
                            ' would interleave them and split the first material's movements.
                            locDados.Nota(locAlmox, locFornecedor, "501", locMesPassado, locPapel, 10, 2.5D)
                            locDados.Nota(locAlmox, locFornecedor, "502", locMesPassado.AddDays(1), locOutro, 4, 2.5D)
                            locDados.Nota(locAlmox, locFornecedor, "503", locMesPassado.AddDays(2), locPapel, 5, 2.5D)
                            ' Only the two headings are expected, the first material's before the
                            ' other's.
                            locEsperado = {locPapel & " - PAPEL A4 DE TESTE", locOutro & " - PAPEL A4 DE TESTE"}

                            locLinhas = Sessao.Imprime(Of frmLivroRazao)(locMdi.mnuLivroRazao, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, locMesPassado.ToString("ddMMyyyy"),
                                                    locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.mskUnidadeGestora)
                                    Sessao.Digita(locForm, locForm.mskCdAlmoxarifado, CStr(locAlmox), locForm.mskClassificacao)
                                    ' Switches the ordering to description after the filter fields
                                    ' have been typed.
                                    locForm.optPorDescricao.Value = True
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
