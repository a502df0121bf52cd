Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Fornecedor (mnuRFornecedor): the suppliers of a code range, one line each, and the count listed.</summary>
Public Class RelatorioFornecedorTests

    ''' <summary>
    ''' The two suppliers' codes bound the range typed. Each prints one line beginning with its
    ''' code, and the count of 2 closes the list.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOsFornecedoresDoIntervalo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPrimeiro = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locSegundo = locDados.Fornecedor("DISTRIBUIDORA DE TESTE")
                            ' Each supplier's name appears twice on its line.
                            locEsperado = {locPrimeiro & " PAPELARIA DE TESTE PAPELARIA DE TESTE",
                                           locSegundo & " DISTRIBUIDORA DE TESTE DISTRIBUIDORA DE TESTE",
                                           "Quantidade Listada: 2"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioFornecedor)(locMdi.mnuRFornecedor, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, CStr(locPrimeiro), locForm.mskcdFornecedorFinal, CStr(locSegundo),
                                                    locForm.optFornecedorNumerico)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' Only the first supplier gets an address and two contacts. The second supplier, listed after
    ''' it, has neither.
    ''' </summary>
    <Fact>
    Public Sub AnaliticoNaoRepeteContatoEEnderecoDoFornecedorAnterior()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPrimeiro = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locSegundo = locDados.Fornecedor("DISTRIBUIDORA DE TESTE")
                            locDados.EnderecoFornecedor(locPrimeiro)
                            locDados.ContatoFornecedor(locPrimeiro, 1, "2133334444")
                            ' The contacts are numbered 1 and 2, and their phone numbers print
                            ' side by side on the supplier's first analytic line.
                            locDados.ContatoFornecedor(locPrimeiro, 2, "2133335555")

                            locLinhas = Sessao.Imprime(Of frmRelatorioFornecedor)(locMdi.mnuRFornecedor, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, CStr(locPrimeiro), locForm.mskcdFornecedorFinal, CStr(locSegundo),
                                                    locForm.optFornecedorNumerico)
                                    ' Checking the analytic level is what adds the contact and
                                    ' address lines under each supplier.
                                    locForm.optNivelAnalitico.Checked = True
                                End Sub)
                        End Sub)

        ' The lone NÃO line belongs to the second supplier, with no phones, contact or address
        ' after it, so nothing of the first supplier is carried into its block.
        Sessao.ConfereImpressao({"NÃO 2133334444 2133335555 MARIA DE TESTE",
                                 "R. LOGRADOURO DE TESTE SALA 2 20000-000 BAIRRO DE TESTE",
                                 "MUNICIPIO DE TESTE ET PAIS DE TESTE",
                                 "NÃO",
                                 "Quantidade Listada: 2"}, locLinhas, locMensagens)
    End Sub

End Class
