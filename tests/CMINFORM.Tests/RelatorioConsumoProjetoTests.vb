Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Consumo por Projeto (mnuConsumoPrR): a warehouse's deliveries of the period grouped by project, with each material's quantities and value and the grand total.</summary>
Public Class RelatorioConsumoProjetoTests

    ''' <summary>
    ''' Two materials on one project give the project total and the grand total.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOConsumoDoProjetoComTotalGeral()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            ' Both items share requisition number 601 and project; paper is 3 ×
                            ' 2,50 = 7,50.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D, locProjeto)
                            ' The pen is 2 × 1,50 = 3,00, so the project comes to 7,50 + 3,00 =
                            ' 10,50.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locCaneta, 2, 1.5D, locProjeto)
                            locEsperado = {locProjeto & " - PROJETO DE TESTE 10,50",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 3,0000 3,0000 0,0000 0,0000 7,50",
                                           locCaneta.ToString("000000") & " CANETA AZUL DE TESTE UT 2,0000 2,0000 0,0000 0,0000 3,00",
                                           "TOTAL GERAL 10,50"}

                            ' Only the warehouse is typed, so the dates stay at what the screen
                            ' opens with, and the expected lines need them to include Today.
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoProjeto)(locMdi.mnuConsumoPrR, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskCdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' Splitting by day turns the grand total line into a total for the day.
    ''' </summary>
    <Fact>
    Public Sub QuebraPorDiaImprimeODiaDoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D, locProjeto)
                            ' A period of one day, split per day: that day gets its section.
                            locEsperado = {locProjeto & " - PROJETO DE TESTE 7,50",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 3,0000 3,0000 0,0000 0,0000 7,50",
                                           "TOTAL GERAL DO DIA " & Today.ToString("dd/MM/yyyy") & " 7,50"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoProjeto)(locMdi.mnuConsumoPrR, locMensagens,
                                Sub(locForm)
                                    ' The checkbox is set before the dates are entered.
                                    locForm.chkQuebraDia.Value = 1
                                    ' A period of a single day gives a single day section, dated
                                    ' Today.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"), locForm.mskdtFinal, Today.ToString("ddMMyyyy"),
                                                    locForm.mskCdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ClassificacaoDeBensResumidaPorMaterial()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The classification mask here has a single level of five digits.
                            locDados.Parametro("dsMascaraClassificacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            ' Type 2 makes this material a permanent good, which the checkboxes
                            ' below select.
                            Dim locMesa = locDados.Material("MESA DE TESTE", 2)
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            ' Two items at 100 each give the 200,00 of the classification line and
                            ' of the grand total.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locMesa, 2, 100D, locProjeto)
                            ' Bens by classification, grouped by classification: the query's GROUP BY
                            ' must carry the management unit it selects.
                            Dim locClasse = locDados.ClasseDoTipo(2)
                            locEsperado = {Cadastros.Codigo(locClasse) & " - CLASSE DE TESTE " & locClasse & " 200,00",
                                           "TOTAL GERAL 200,00"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoProjeto)(locMdi.mnuConsumoPrR, locMensagens,
                                Sub(locForm)
                                    ' The first product type is unchecked and the second checked,
                                    ' so only type 2 materials are read.
                                    locForm.chkTipoProduto0.Value = 0
                                    locForm.chkTipoProduto1.Value = 1
                                    ' Report by classification, grouped by material, gives one
                                    ' line per classification carrying the value.
                                    locForm.optTipoRelatorio1.Value = True
                                    locForm.optAgrupaMaterial.Value = True
                                    Sessao.Digita(locForm, locForm.mskCdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ClassificacaoAnaliticaTotalizaCadaAlmoxarifado()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Classification codes of three levels: 9.n.nnn under 9.n under 9.
                            locDados.Parametro("dsMascaraClassificacao", "9.9.999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            ' A second warehouse makes the analytic report open a section of its
                            ' own.
                            Dim locAlmoxarifado2 = locDados.Almoxarifado("SEGUNDO ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            ' Section totals are 3 × 2,50 = 7,50 for the first warehouse and 1 ×
                            ' 2,50 = 2,50 for the second, so the grand total is 10,00.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D, locProjeto)
                            locDados.Requisicao(locAlmoxarifado2, locRequisitante, "602", Today, locPapel, 1, 2.5D, locProjeto)
                            ' The class number is padded to four digits: the first digit gives the
                            ' second level and the remaining three the third, for example 37
                            ' becomes "0037", then "9.0" and "9.0.037".
                            Dim locClasse = locDados.Classe.ToString("0000")
                            Dim locNivel2 = "9." & locClasse.Substring(0, 1)
                            Dim locNivel3 = locNivel2 & "." & locClasse.Substring(1) & " - CLASSE DE TESTE " & locDados.Classe
                            ' Each warehouse's section totals every level of the class with its own deliveries only.
                            locEsperado = {"Almoxarifado: " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE",
                                           "9 - 7,50",
                                           locNivel2 & " - 7,50",
                                           locNivel3 & " 7,50",
                                           "Almoxarifado: " & locAlmoxarifado2 & " - SEGUNDO ALMOXARIFADO DE TESTE",
                                           "9 - 2,50",
                                           locNivel2 & " - 2,50",
                                           locNivel3 & " 2,50",
                                           "TOTAL GERAL 10,00"}

                            ' No warehouse is filled, so both warehouses' deliveries are listed,
                            ' each in its own section.
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoProjeto)(locMdi.mnuConsumoPrR, locMensagens,
                                Sub(locForm)
                                    locForm.optTipoRelatorio1.Value = True
                                    ' Analytic mode prints every level of the class, 9, 9.n and
                                    ' 9.n.nnn, each with the section's total.
                                    locForm.optAnalitico.Value = True
                                    locForm.optAgrupaMaterial.Value = True
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
