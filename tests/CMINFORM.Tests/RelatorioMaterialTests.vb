Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Material de Consumo (mnuRMaterial): the materials of a classification with their
''' unit and, per warehouse, the stock control points (maximum, average, minimum, reorder %), and
''' the count listed.
''' </summary>
Public Class RelatorioMaterialTests

    <Fact>
    Public Sub ImprimeOsMateriaisDaClassificacaoComSeusPontosDeControle()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            ' The four values 10, 30, 50 and 20 are expected in the line as 50,00
                            ' 30,00 10,00 20,00, following the column order maximum, average,
                            ' minimum, reorder %.
                            locDados.NiveisEstoque(locAlmoxarifado, locPapel, 10, 30, 50, 20)

                            ' The paper's line begins with the four-digit gestora unit and the
                            ' warehouse because it has stock levels there; the pen has no levels
                            ' and prints only its code, name, unit and flags, yet it still counts
                            ' towards the 2 listed.
                            locEsperado = {locDados.UnidadeGestora.ToString("0000") & " " & locAlmoxarifado & " " & locPapel & " PAPEL A4 DE TESTE UT S 50,00 30,00 10,00 20,00 N N",
                                           locCaneta & " CANETA AZUL DE TESTE UT S N N",
                                           "Quantidade Listada: 2"}
                            ' The reduced code of the set's class is typed into the classification
                            ' field.
                            locLinhas = Sessao.Imprime(Of frmRelatorioMaterial)(locMdi.mnuRMaterial, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdClasseReduzido, CStr(locDados.Classe), locForm.mskcdProduto))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ClassificacaoSinteticaImprimeOsMateriaisDasClassesAbaixoDela()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The synthetic class 9, above the set's class (9 and four digits).
                            Dim locSintetica = locDados.Novo("Classificacao", "cdClasseReduzido")
                            ' Inserted with code '9', nature 'S' and level 1, so the report has to
                            ' reach the materials through the class beneath it.
                            Cadastros.Executa("INSERT INTO Classificacao (cdClasseReduzido, cdClassificacao, dsClassificacao, inNatureza, nrNivel) VALUES (@p0, '9', 'CLASSE SINTETICA DE TESTE', 'S', 1)", locSintetica)

                            ' Only the paper exists in the classes below, so 1 is listed; it has
                            ' no stock levels, so no warehouse values precede it.
                            locEsperado = {locPapel & " PAPEL A4 DE TESTE UT S N N",
                                           "Quantidade Listada: 1"}
                            ' Types the synthetic class's reduced code instead of the set's class.
                            locLinhas = Sessao.Imprime(Of frmRelatorioMaterial)(locMdi.mnuRMaterial, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdClasseReduzido, CStr(locSintetica), locForm.mskcdProduto))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
