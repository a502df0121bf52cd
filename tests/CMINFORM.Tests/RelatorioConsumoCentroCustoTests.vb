Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Consumo por Centro de Custo (mnuRelConsumoCentroC): the quantity and value
''' delivered in the period to the requesters of each cost centre, by material (analítico) or by
''' centre (sintético), with the totals.
''' </summary>
Public Class RelatorioConsumoCentroCustoTests

    ''' <summary>
    ''' Both centre requisitions are typed into one period, so the report must add the two paper
    ''' requisitions into one analytic line and keep the pen on a line of its own.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOConsumoDoCentroDeCustoPorMaterial()
        ' These are declared outside the lambda because they are filled inside it and checked only
        ' after ComDados returns.
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        ' The material codes are kept outside the lambda because the expected lines embed them.
        Dim locPapel, locCaneta As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            ' Centre 9901 is registered against the same requester that receives
                            ' the requisitions below, so their deliveries are what the centre
                            ' reports.
                            locDados.CentroCusto("9901", "CENTRO DE CUSTO DE TESTE", locOrgao)
                            ' Paper goes out on two requisitions, 3 and 2 at 2,50, which come to
                            ' 5,00 units and 12,50; the pen's 4 at 1,50 comes to 6,00.
                            locDados.Requisicao(locAlmox, locOrgao, "601", Today, locPapel, 3, 2.5D)
                            locDados.Requisicao(locAlmox, locOrgao, "602", Today, locPapel, 2, 2.5D)
                            locDados.Requisicao(locAlmox, locOrgao, "603", Today, locCaneta, 4, 1.5D)

                            locLinhas = Sessao.Imprime(Of frmRelConsumoCentroCusto)(locMdi.mnuRelConsumoCentroC, locMensagens,
                                Sub(locForm)
                                    ' Only the warehouse is entered and the product field is left
                                    ' blank, so the report is not narrowed to a single material.
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdProduto)
                                    ' The start and end are the same day in ddMMyyyy, which covers
                                    ' all three requisitions dated Today; the cost centre field is
                                    ' left empty.
                                    Sessao.Preenche(locForm, locForm.mskdtInicio, Today.ToString("ddMMyyyy"), locForm.mskdtFim, Today.ToString("ddMMyyyy"),
                                                    locForm.mskCdCentroCusto)
                                    ' Analytic mode prints one line per centre and material
                                    ' instead of one per centre.
                                    locForm.optAnalitico.Value = True
                                End Sub)
                        End Sub)

        ' The quantity total is 4 + 5 = 9,00 and the value total is 6,00 + 12,50 = 18,50, printed
        ' with a decimal comma.
        Dim locEsperado = {"9901 CENTRO DE CUSTO DE TESTE RESPONSAVEL DE TESTE " & locCaneta & " CANETA AZUL DE TESTE 4,00 6,00",
                           "9901 CENTRO DE CUSTO DE TESTE RESPONSAVEL DE TESTE " & locPapel & " PAPEL A4 DE TESTE 5,00 12,50",
                           "TOTAL 9,00 18,50"}
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' The screen's refusals (a period that ends before it begins, a material that is not for
    ''' consumption, a cost centre not registered) and the summary (sintético): one line a centre.
    ''' </summary>
    <Fact>
    Public Sub RecusaPeriodoInvertidoBemECentroInexistenteEResumePorCentro()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The second argument, 2, gives this material a type that the screen
                            ' refuses as not being consumption material.
                            Dim locBem = locDados.Material("MESA DE TESTE", 2)
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            locDados.CentroCusto("9901", "CENTRO DE CUSTO DE TESTE", locOrgao)
                            locDados.Requisicao(locAlmox, locOrgao, "601", Today, locPapel, 3, 2.5D)

                            locLinhas = Sessao.Imprime(Of frmRelConsumoCentroCusto)(locMdi.mnuRelConsumoCentroC, locMensagens,
                                Sub(locForm)
                                    ' Leaving the product field with the type 2 code raises the
                                    ' first expected refusal.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdProduto, CStr(locBem), locForm.mskdtInicio)
                                    ' The product is cleared, then the end date is set one day
                                    ' before the start, which raises the period refusal when the
                                    ' end field is left.
                                    Sessao.Preenche(locForm, locForm.mskcdProduto, "", locForm.mskdtInicio, Today.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.AddDays(-1).ToString("ddMMyyyy"), locForm.mskCdCentroCusto)
                                    ' With the end date corrected, centre 9999 has no register and
                                    ' raises the third refusal.
                                    Sessao.Preenche(locForm, locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.mskCdCentroCusto, "9999", locForm.mskUnidadeGestora)
                                    ' The registered centre 9901 replaces it, so the print that
                                    ' follows has a valid selection.
                                    Sessao.Digita(locForm, locForm.mskCdCentroCusto, "9901", locForm.mskUnidadeGestora)
                                    ' Summary mode prints one line per centre with no material: 3
                                    ' × 2,50 = 3,00 and 7,50.
                                    locForm.optSintetico.Value = True
                                End Sub)
                        End Sub)

        ' The messages must come in the same order as the fields were left.
        Assert.Equal({"Produto não é do tipo 'Material de Consumo'.", "O período final deve ser maior que o inicial.", "Centro de Custo não cadastrado."}, locMensagens)
        Assert.Contains("9901 CENTRO DE CUSTO DE TESTE RESPONSAVEL DE TESTE 3,00 7,50", locLinhas)
    End Sub

End Class
