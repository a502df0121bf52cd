Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Movimento por Período (mnuRPeriodo): a warehouse's movements of the period by
''' operation (requisições, transferências, notas de compra ...), each operation's count, quantity
''' and value, and the entries and exits totalled.
''' </summary>
Public Class RelatorioMovimentoPeriodoTests

    <Fact>
    Public Sub ImprimeOsMovimentosPorOperacaoComTotais()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            ' A second warehouse gives the transfer a destination, which is
                            ' printed in the transfer line with a three-digit code.
                            Dim locSaude = locDados.Almoxarifado("ALMOXARIFADO DA SAUDE DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            locDados.Nota(locCentral, locFornecedor, "501", Today, locPapel, 10, 2.5D)
                            locDados.Nota(locCentral, locFornecedor, "502", Today, locCaneta, 4, 1.5D)
                            ' The requisition takes 3 units at 2,50 out of the central warehouse,
                            ' an exit of 7,50 under (B).
                            locDados.Requisicao(locCentral, locOrgao, "601", Today, locPapel, 3, 2.5D)
                            ' The transfer sends 2 units at 2,50 from the central warehouse to the
                            ' health one, an exit of 5,00 under (F).
                            locDados.Transferencia(locCentral, locSaude, locPapel, Today, 2, 2.5D)
                            Dim locData = Today.ToString("dd/MM/yyyy")
                            ' The operation totals are (B) 1 requisition of 3 units for 7,50, (F)
                            ' 1 transfer of 2 units for 5,00 and (H) 2 notes of 10 + 4 = 14 units
                            ' for 25,00 + 6,00 = 31,00; entries therefore add to 31,00 and exits
                            ' to 7,50 + 5,00 = 12,50, and the requisition item's description is
                            ' cut to 15 characters.
                            locEsperado = {"601 " & Cadastros.Codigo(locOrgao) & " ORGAO DE TESTE 0-",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TES 3,0000 3,0000 UT 2,50000000 7,50",
                                           locSaude.ToString("000") & "-ALMOXARIFADO DA SAUDE DE TESTE " & locPapel.ToString("000000") & " PAPEL A4 DE TESTE 2,0000 UT 2,50000000",
                                           "501 1 " & locData & " 25,00 " & locFornecedor.ToString("000000") & "-FORNECEDOR DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE 10,0000 UT 2,50000000 25,00",
                                           "502 1 " & locData & " 6,00 " & locFornecedor.ToString("000000") & "-FORNECEDOR DE TESTE",
                                           locCaneta.ToString("000000") & " CANETA AZUL DE TESTE 4,0000 UT 1,50000000 6,00",
                                           "(B) REQUISIÇÃO ............... 1 3,0000 7,50",
                                           "(F) TRANSFERÊNCIA SAÍDA ...... 1 2,0000 5,00",
                                           "(H) NOTA - COMPRA............. 2 14,0000 31,00",
                                           "ENTRADAS (A + D + G + H + I) ....... 31,00",
                                           "SAIDAS (B + C + E + F + J + K) ... 12,50"}

                            ' Only the central warehouse's code is typed.
                            locLinhas = Sessao.Imprime(Of frmMovimentoPeriodo)(locMdi.mnuRPeriodo, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locCentral), locForm.mskcdClasseReduzido))
                        End Sub)

        ' No refusal is expected for this filter.
        Assert.Empty(locMensagens)
        ' Each expected line must appear somewhere in the output; other lines, and the order of
        ' lines, are not checked.
        For Each locLinha In locEsperado
            Assert.Contains(locLinha, locLinhas)
        Next
    End Sub

    ''' <summary>A devolução ao fornecedor of a material whose unit abbreviation is longer than its 4 columns (CAIXA): its line is printed.</summary>
    <Fact>
    Public Sub ImprimeADevolucaoDeMaterialComUnidadeLonga()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        ' Declared outside the lambda because the assertion after ComDados needs the material's
        ' code.
        Dim locMaterial As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            Dim locCaixa = locDados.Novo("UnidadeMedida", "cdUnidadeMedida")
                            ' The abbreviation CAIXA has five characters, one more than the
                            ' report's 4-column unit field.
                            Cadastros.Executa("INSERT INTO UnidadeMedida (cdUnidadeMedida, dsUnidadeMedida, sgUnidadeMedida) VALUES (@p0, 'CAIXA DE TESTE', 'CAIXA')", locCaixa)
                            locMaterial = locDados.Material("PAPEL A4 DE TESTE")
                            ' The paper is switched to that unit after it has been created.
                            Cadastros.Executa("UPDATE Produto SET cdUnidadeMedida = @p0 WHERE cdMaterial = @p1", locCaixa, locMaterial)
                            ' A movement of operation 4 dated today, 2 units at 2,50, with its
                            ' document number, note number and supplier given as name-value pairs.
                            locDados.Movimento(locAlmoxarifado, locMaterial, 4, Today, 2, 2.5D, "nrDocumento", "74", "nrNota", "501", "cdFornecedor", locFornecedor)

                            locLinhas = Sessao.Imprime(Of frmMovimentoPeriodo)(locMdi.mnuRPeriodo, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido))
                        End Sub)

        Assert.Empty(locMensagens)
        ' Matched as a substring of a longer line; here the description is cut to 16 characters
        ' and the whole of CAIXA is printed.
        Assert.Contains(locLinhas, Function(l) l.Contains(locMaterial.ToString("000000") & " PAPEL A4 DE TEST 2,0000 CAIXA 2,50000000"))
    End Sub

End Class
