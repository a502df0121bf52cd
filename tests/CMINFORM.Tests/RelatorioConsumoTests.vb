Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Consumo por Requisitante (mnuRConsumo): a warehouse's deliveries of the period by
''' requester (órgão) and material, with quantities requested, delivered, held back and returned,
''' the value, the requester's total and the grand total.
''' </summary>
Public Class RelatorioConsumoTests

    <Fact>
    Public Sub ImprimeOConsumoDoRequisitantePorMaterialComTotais()
        ' These are filled inside the ComDados callback and checked after it returns.
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Requesters' codes of one level of five digits, as Cadastros writes them.
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            ' Requisition 601 of today delivers 3 papers at 2,50. No
                            ' parRequisitada is given, so requested equals delivered: 3,0000 in
                            ' both columns and 0,0000 held back.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D)
                            ' The second item of the same requisition is 2 pens at 1,50.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locCaneta, 2, 1.5D)
                            ' The values work out as 3 × 2,50 = 7,50 and 2 × 1,50 = 3,00, so the
                            ' requester's line and the grand total both read 10,50. Material codes
                            ' are padded to six digits, quantities have four decimals and values
                            ' have two.
                            locEsperado = {Cadastros.Codigo(locRequisitante) & " - ORGAO DE TESTE 10,50",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 3,0000 3,0000 0,0000 0,0000 7,50",
                                           locCaneta.ToString("000000") & " CANETA AZUL DE TESTE UT 2,0000 2,0000 0,0000 0,0000 3,00",
                                           "TOTAL GERAL 10,50"}

                            ' Only the warehouse is typed before focus leaves for
                            ' mskcdClasseReduzido; the other options keep their defaults, which
                            ' print the requester first with its materials under it.
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumo)(locMdi.mnuRConsumo, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ImprimeOsProdutosPorClassificacaoAgrupadosPorRequisitante()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            ' The classification mask has one level, so the class prints as a
                            ' single line with no upper levels above it.
                            locDados.Parametro("dsMascaraClassificacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            ' The single delivery of 3 × 2,50 = 7,50 means the class, material,
                            ' requester and grand total lines all carry 7,50.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D)
                            ' Produto por Classificação, grouped by requester (the default): the
                            ' query's GROUP BY must carry the material columns it selects.
                            locEsperado = {Cadastros.Codigo(locDados.Classe) & " - CLASSE DE TESTE " & locDados.Classe & " 7,50",
                                           locPapel.ToString("000000") & " - PAPEL A4 DE TESTE 3,0000 3,0000 0,0000 0,0000 7,50",
                                           Cadastros.Codigo(locRequisitante) & " - ORGAO DE TESTE UT 3,0000 3,0000 0,0000 0,0000 7,50",
                                           "TOTAL GERAL 7,50"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumo)(locMdi.mnuRConsumo, locMensagens,
                                Sub(locForm)
                                    ' optTipoRelatorio2 selects Produto por Classificação.
                                    locForm.optTipoRelatorio2.Value = True
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub AnaliticoTotalizaOOrgaoSuperiorEmCadaAlmoxarifado()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Requesters' codes of two levels: 9.nnnn under 9.
                            locDados.Parametro("dsMascaraLocalizacao", "9.9999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locAlmoxarifado2 = locDados.Almoxarifado("SEGUNDO ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The requester's number, padded to four digits, fills the second
                            ' level of the 9.9999 mask; for example, 7 prints as 9.0007.
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D)
                            ' The same requester and paper appear in the second warehouse under
                            ' requisition 602: 1 × 2,50 = 2,50.
                            locDados.Requisicao(locAlmoxarifado2, locRequisitante, "602", Today, locPapel, 1, 2.5D)
                            ' Each warehouse's section totals the upper level with its own deliveries only.
                            locEsperado = {"Almoxarifado: " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE",
                                           "9 - 7,50",
                                           "9." & locRequisitante.ToString("0000") & " - ORGAO DE TESTE 7,50",
                                           "Almoxarifado: " & locAlmoxarifado2 & " - SEGUNDO ALMOXARIFADO DE TESTE",
                                           "9 - 2,50",
                                           "9." & locRequisitante.ToString("0000") & " - ORGAO DE TESTE 2,50",
                                           "TOTAL GERAL 10,00"}

                            ' No warehouse is typed, so both sections print. The upper level 9
                            ' shows 7,50 in the first section and 2,50 in the second, and the
                            ' grand total is 7,50 + 2,50 = 10,00.
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumo)(locMdi.mnuRConsumo, locMensagens,
                                Sub(locForm) locForm.optAnalitico.Value = True)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ClassificacaoAnaliticaTotalizaCadaNivelUmaVez()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            ' Classification codes of three levels: 9.n.nnn under 9.n under 9.
                            locDados.Parametro("dsMascaraClassificacao", "9.9.999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D)
                            ' The class number is padded to four digits and split: one digit for
                            ' level two and three digits for level three. For example, 12 becomes
                            ' 0012 and prints as 9.0 and 9.0.012.
                            Dim locClasse = locDados.Classe.ToString("0000")
                            ' The single 7,50 delivery appears once at each level and once in the
                            ' total; a level summed twice would show 15,00.
                            locEsperado = {"9 - 7,50",
                                           "9." & locClasse.Substring(0, 1) & " - 7,50",
                                           "9." & locClasse.Substring(0, 1) & "." & locClasse.Substring(1) & " - CLASSE DE TESTE " & locDados.Classe & " 7,50",
                                           "TOTAL GERAL 7,50"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumo)(locMdi.mnuRConsumo, locMensagens,
                                Sub(locForm)
                                    ' These options choose the classification report, in analytic
                                    ' form, grouped by material.
                                    locForm.optTipoRelatorio1.Value = True
                                    locForm.optAnalitico.Value = True
                                    locForm.optAgrupaMaterial.Value = True
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
