Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Demanda Reprimida (mnuRDemandaReprimida): the requisitions of the period by
''' requester and material, with what was requested, delivered and held back, and the totals.
''' </summary>
Public Class RelatorioDemandaReprimidaTests

    <Fact>
    Public Sub ImprimeODemandadoEOReprimidoPorRequisitante()
        ' These are filled inside the ComDados callback and checked after it returns.
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            ' 5 requested, 3 delivered: 2 held back, worth 2 × 2,50 at the material's average cost.
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 2.5 WHERE cdMaterial = @p0", locPapel)
                            ' parRequisitada:=5 against 3 delivered makes the held-back column
                            ' 2,00. The requester's total is the held-back value, 5,00, not the 3
                            ' × 2,50 = 7,50 delivered.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D, parRequisitada:=5)
                            ' Quantities here have two decimals, unlike the four in the
                            ' consumption report. The columns read 5,00 requested, 3,00 delivered,
                            ' 2,00 held back, then 0,00 and the value 5,00.
                            locEsperado = {Cadastros.Codigo(locRequisitante) & " - ORGAO DE TESTE 5,00",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 5,00 3,00 2,00 0,00 5,00",
                                           "TOTAL GERAL 5,00"}

                            ' The material is typed into mskcdMaterial and focus leaves for
                            ' mskcdLocalReduzido; no warehouse is typed.
                            locLinhas = Sessao.Imprime(Of frmRelatorioDemandaReprimida)(locMdi.mnuRDemandaReprimida, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido))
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
                            ' The average cost is set as in the first test, so the held-back value
                            ' is again 2 × 2,50 = 5,00.
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 2.5 WHERE cdMaterial = @p0", locPapel)
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D, parRequisitada:=5)
                            ' Split example: class 12 becomes 0012 and prints as 9.0 and 9.0.012.
                            Dim locClasse = locDados.Classe.ToString("0000")
                            ' The value 5,00 appears at each of the three levels and in the total,
                            ' which shows each level is summed once.
                            locEsperado = {"9 - 5,00",
                                           "9." & locClasse.Substring(0, 1) & " - 5,00",
                                           "9." & locClasse.Substring(0, 1) & "." & locClasse.Substring(1) & " - CLASSE DE TESTE " & locDados.Classe & " 5,00",
                                           "TOTAL GERAL 5,00"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioDemandaReprimida)(locMdi.mnuRDemandaReprimida, locMensagens,
                                Sub(locForm)
                                    ' These options choose the classification report, in analytic
                                    ' form, grouped by material.
                                    locForm.optTipoRelatorio1.Value = True
                                    locForm.optAnalitico.Value = True
                                    locForm.optAgrupaMaterial.Value = True
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub EntregueEmTudoSoTotalizaZero()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            ' 3 requested, 3 delivered: nothing held back, so no requester is listed.
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D)

                            locLinhas = Sessao.Imprime(Of frmRelatorioDemandaReprimida)(locMdi.mnuRDemandaReprimida, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido))
                        End Sub)

        ' There is no refusal: a run with nothing held back still prints, unlike a material
        ' without requisitions.
        Assert.Empty(locMensagens)
        ' Every value line ends in ,00, so this filter would keep any requester or material line
        ' that got printed; only the zero grand total may remain.
        Assert.Equal({"TOTAL GERAL 0,00"}, locLinhas.Where(Function(l) l.EndsWith(",00")).ToArray())
    End Sub

    <Fact>
    Public Sub AnaliticoPorMaterialSeparaOsAlmoxarifados()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locAlmoxarifado2 = locDados.Almoxarifado("SEGUNDO ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 2.5 WHERE cdMaterial = @p0", locPapel)
                            locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D, parRequisitada:=5)
                            ' In the second warehouse 2 are requested and 1 delivered, so 1 held
                            ' back × 2,50 = 2,50. The first warehouse keeps 5 − 3 = 2 held back,
                            ' worth 5,00.
                            locDados.Requisicao(locAlmoxarifado2, locRequisitante, "602", Today, locPapel, 1, 2.5D, parRequisitada:=2)
                            ' The same material in two warehouses: each warehouse's section holds its own.
                            locEsperado = {"Almoxarifado: " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE 5,00 3,00 2,00 0,00 5,00",
                                           "TOTAL Almoxarifado " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE 5,00",
                                           "Almoxarifado: " & locAlmoxarifado2 & " - SEGUNDO ALMOXARIFADO DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE 2,00 1,00 1,00 0,00 2,50",
                                           "TOTAL Almoxarifado " & locAlmoxarifado2 & " - SEGUNDO ALMOXARIFADO DE TESTE 2,50",
                                           "TOTAL GERAL 7,50"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioDemandaReprimida)(locMdi.mnuRDemandaReprimida, locMensagens,
                                Sub(locForm)
                                    ' Analytic and grouped by material, the report prints one
                                    ' section per warehouse with no requester lines.
                                    locForm.optAnalitico.Value = True
                                    locForm.optAgrupaMaterial.Value = True
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
