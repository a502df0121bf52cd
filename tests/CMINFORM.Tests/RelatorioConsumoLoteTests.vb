Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Consumo por Lote (mnuRelConsumoLote): for each warehouse, material and lot (with
''' its expiry and manufacture dates), each requester's quantity delivered and returned in the
''' period, the net average cost and value, and the material's total.
''' </summary>
Public Class RelatorioConsumoLoteTests

    ''' <summary>
    ''' The delivery and the return only reach the lot report through the MovimentoVencimento rows
    ''' written below.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOConsumoDoLotePorRequisitante()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locEsperado As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            ' The expiry date is kept in a variable because it is part of the lot
                            ' key in MovimentoVencimento and also appears in the header check at
                            ' the end.
                            Dim locValidade = Today.AddYears(1)
                            locDados.Lote(locAlmox, locPapel, "L-01", locValidade, 8)
                            ' The manufacture date is written straight into the table, six months
                            ' back. The WHERE uses only the warehouse and material, so it reaches
                            ' every lot of that pair.
                            Cadastros.Executa("UPDATE MaterialVencimento SET DATA_FABRICACAO = @p2 WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", locAlmox, locPapel, Today.AddMonths(-6))
                            ' 3 delivered from the lot to the requester and 1 given back, at 2,50.
                            Dim locEntrega = locDados.Requisicao(locAlmox, locOrgao, "601", Today, locPapel, 3, 2.5D)
                            ' Operation 3 moves 1 unit back at 2,50, linked through name/value
                            ' pairs to the same requester and requisition 601 as the delivery.
                            Dim locDevolucao = locDados.Movimento(locAlmox, locPapel, 3, Today, 1, 2.5D, "cdOrgaoReduzido", locOrgao, "nrRequisicao", "601")
                            ' Each movement is tied to lot L-01 with its own operation and
                            ' quantity: 1 with 3 for the delivery, 3 with 1 for the return.
                            For Each locMovimento In {New With {.Lancamento = locEntrega, .Operacao = 1, .Quantidade = 3D}, New With {.Lancamento = locDevolucao, .Operacao = 3, .Quantidade = 1D}}
                                Cadastros.Executa("INSERT INTO MovimentoVencimento (cdAlmoxarifado, cdMaterial, nrLote, dtValidade, nrLancamento, dtMovimento, cdOperacao, qtdeMovimentada) VALUES (@p0, @p1, 'L-01', @p2, @p3, @p4, @p5, @p6)",
                                                  locAlmox, locPapel, locValidade, locMovimento.Lancamento, Today, locMovimento.Operacao, locMovimento.Quantidade)
                            Next
                            ' The expected lines are built inside the lambda because they need the
                            ' generated codes. The requester line shows 3 delivered and 1 returned
                            ' at 2,50, so the value is (3 − 1) × 2,50 = 5,00, which is also the
                            ' product total.
                            locEsperado = {"ALMOXARIFADO: " & locAlmox & " - ALMOXARIFADO DE TESTE",
                                           "PRODUTO: " & locPapel.ToString("000000") & " - PAPEL A4 DE TESTE",
                                           "ORGAO DE TESTE 3,0000 1,0000 2,50 5,00",
                                           "TOTAL DO PRODUTO: 5,00"}

                            locLinhas = Sessao.Imprime(Of frmRelConsumoLote)(locMdi.mnuRelConsumoLote, locMensagens,
                                Sub(locForm)
                                    ' Only the warehouse is typed; the material and lot fields
                                    ' stay blank.
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdMaterial)
                                    ' The period is today only, which holds both movements dated
                                    ' Today.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"), locForm.mskdtFinal, Today.ToString("ddMMyyyy"),
                                                    locForm.chkinVencido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
        ' The lot header is checked on its own by prefix and content, with both dates in
        ' dd/MM/yyyy: validity one year ahead and manufacture six months back.
        Assert.Contains(locLinhas, Function(l) l.StartsWith("LOTE: L-01 Validade: " & Today.AddYears(1).ToString("dd/MM/yyyy")) AndAlso l.Contains("Fabricação: " & Today.AddMonths(-6).ToString("dd/MM/yyyy")))
    End Sub

    ''' <summary>
    ''' The screen's refusals: a lot without its material, a material of another type, a material
    ''' not controlled by lot, a period that ends before it begins, and a period without deliveries
    ''' from lots (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaLoteSemMaterialMaterialSemLotePeriodoInvertidoESemRegistros()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            ' A type 2 material is not consumption material, so the material
                            ' field's lookup does not find it.
                            Dim locBem = locDados.Material("MESA DE TESTE", 2)
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")

                            locRelatorio = Sessao.Imprime(Of frmRelConsumoLote)(locMdi.mnuRelConsumoLote, locMensagens,
                                Sub(locForm)
                                    ' A lot is typed while the material is still empty, which
                                    ' raises "É preciso informar o material."
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.msknrLote, "L-01", locForm.mskdtInicial)
                                    ' The type 2 code raises the unregistered consumption material
                                    ' message.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locBem), locForm.msknrLote)
                                    ' The paper exists but no lot was set up for it here, which
                                    ' raises the lot-control message.
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.msknrLote)
                                    ' The material is cleared and the end date is set to
                                    ' yesterday, one day before the start.
                                    Sessao.Preenche(locForm, locForm.mskcdMaterial, "", locForm.mskdtInicial, Today.ToString("ddMMyyyy"),
                                                    locForm.mskdtFinal, Today.AddDays(-1).ToString("ddMMyyyy"), locForm.chkinVencido)
                                    ' Print is pressed while the period is still inverted; the
                                    ' expected list holds the date refusal only once.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' With the end date back to today the period is valid, but no
                                    ' lot movements exist, so the print finds nothing.
                                    Sessao.Digita(locForm, locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.chkinVencido)
                                End Sub)
                        End Sub)

        ' The five refusals must come in the order the actions above were taken, the last being
        ' the empty result.
        Assert.Equal({"É preciso informar o material.", "Material de consumo não cadastrado.", "Material de possui controle de Vencimento.", "A data inicial não pode ser maior que a data final.", "Não há registros para esta seleção."}, locMensagens)
        ' Every attempt was refused or found nothing, so no line was printed.
        Assert.Empty(locRelatorio)
    End Sub

End Class
