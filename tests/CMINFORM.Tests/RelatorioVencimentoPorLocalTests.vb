Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Validade de Produtos por Local Físico (mnuRValLocal): a warehouse's lots expiring in the period under their physical place.</summary>
Public Class RelatorioVencimentoPorLocalTests

    <Fact>
    Public Sub ImprimeOsLotesPorLocalFisico()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.AddDays(20).ToString("dd/MM/yyyy")
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Lote(locAlmoxarifado, locPapel, "L1", Today.AddDays(10), 4)
                            locDados.Lote(locAlmoxarifado, locPapel, "L2", Today.AddDays(40), 3)
                            ' The lots' movements at the place: L1 in with 6 and 2 out, L2 in with 3 (it expires after the period).
                            For Each locMovimento In {Tuple.Create("L1", 10, 6D), Tuple.Create("L1", 10, -2D), Tuple.Create("L2", 40, 3D)}
                                Cadastros.Executa("INSERT INTO MovimentoLoteLocal (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, nrLancamento, nrLote, dtValidade, qtdeMovimentada) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                                                  locAlmoxarifado, locPapel, locLocal, locDados.Novo("Movimento", "nrLancamento"), locMovimento.Item1, Today.AddDays(locMovimento.Item2), locMovimento.Item3)
                            Next
                            locEsperado = {"Local Físico: " & locLocal & " - PRATELEIRA DE TESTE",
                                           locDados.UnidadeGestora.ToString("0000") & " " & locAlmoxarifado & " - ALMOXARIFADO D " & locPapel & " - PAPEL A4 DE TESTE UT L1 " & Today.AddDays(10).ToString("dd/MM/yyyy") & " 4,0000"}
                            locLinhas = Sessao.Imprime(Of frmRelVencimentoPorLocal)(locMdi.mnuRValLocal, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial, locInicial,
                                                    locForm.mskdtFinal, locFinal, locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
