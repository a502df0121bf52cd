Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Inventário Mensal (mnuRInventario) and Anual (mnuRInventarioAnual), one screen
''' (frmInventarioMensal): each warehouse's materials with quantity, value and average cost of the
''' closed month (SaldoMensal; the live Saldo while the warehouse is still in that month), and the
''' financial totals of the warehouse and of the report.
''' </summary>
Public Class RelatorioInventarioTests

    ''' <summary>
    ''' A warehouse holding 7 of a material today (17,50) that closed parMes with 10 (25,00), all at
    ''' one physical place: the screen of parMenu prints parReferencia with the places. Returns the
    ''' report's lines, the messages and the material's line and its place's as they print.
    ''' </summary>
    Private Shared Function Imprime(parMenu As Func(Of mdiPrincipal, ToolStripItem), parMes As Date, parReferencia As String, ByRef parMensagens As String(), ByRef parMaterial As String()) As List(Of String)
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locMaterial As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 7, 17.5D)
                            locDados.SaldoMensal(locAlmox, locPapel, parMes, 10, 25)
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            Cadastros.Executa("INSERT INTO SaldoLocalFisicoMensal (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, mesAnoSaldo, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, @p3, 10, 25)",
                                              locAlmox, locPapel, locLocal, CInt(parMes.ToString("MMyyyy")))
                            locMaterial = {locPapel & "PAPEL A4 DE TESTE CLASSE DE TESTE " & locDados.Classe, Cadastros.Codigo(locLocal) & " - PRATELEIRA DE TESTE 10,0000"}

                            locLinhas = Sessao.Imprime(Of frmInventarioMensal)(parMenu(locMdi), locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskDataReferencia, parReferencia, locForm.mskUnidadeGestora)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdClasseReduzido)
                                    locForm.chkLocalFisico.Value = 1
                                End Sub)
                        End Sub)
        parMensagens = locMensagens
        parMaterial = locMaterial
        Return locLinhas
    End Function

    ''' <summary>The material's line, its place's and the totals of the warehouse and of the report.</summary>
    Private Shared Sub ConfereSaldo(parLinhas As List(Of String), parMaterial As String())
        Dim locEsperado = {parMaterial(0) & " 10,0000 UNIDADE DE TE 25,00 2,5000", parMaterial(1),
                           "TOTAL FINANCEIRO DO ALMOXARIFADO: 25,00",
                           "TOTAL FINANCEIRO DOS ALMOXARIFADOS: 25,00"}
        Assert.Equal(locEsperado, parLinhas.Where(Function(l) locEsperado.Contains(l)).ToArray())
    End Sub

    <Fact>
    Public Sub MensalImprimeOSaldoDoMesFechado()
        Dim locMensagens As String() = Nothing
        Dim locMaterial As String() = Nothing
        Dim locMes = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
        Dim locLinhas = Imprime(Function(m) m.mnuRInventario, locMes, locMes.ToString("MMyyyy"), locMensagens, locMaterial)

        Assert.Empty(locMensagens)
        Assert.Contains(locMes.ToString("MM/yyyy"), locLinhas)
        ConfereSaldo(locLinhas, locMaterial)
    End Sub

    <Fact>
    Public Sub AnualImprimeOSaldoDoUltimoMesFechadoDoAno()
        Dim locMensagens As String() = Nothing
        Dim locMaterial As String() = Nothing
        Dim locLinhas = Imprime(Function(m) m.mnuRInventarioAnual, New Date(Today.Year - 1, 12, 1), CStr(Today.Year - 1), locMensagens, locMaterial)

        Assert.Empty(locMensagens)
        Assert.Equal({"Inventário Anual", CStr(Today.Year - 1)}, locLinhas.Skip(1).Where(Function(l) l <> "").Take(2).ToArray())
        ConfereSaldo(locLinhas, locMaterial)
    End Sub

    ''' <summary>
    ''' The screen's refusals: month 13, a year before 1753, a material that is not for consumption,
    ''' and a warehouse without balances (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaMesEAnoInvalidosBemENadaAImprimir()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locBem = locDados.Material("MESA DE TESTE", 2)

                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmInventarioMensal)(locMdi.mnuRInventario)
                            Sessao.Digita(locForm, locForm.mskDataReferencia, "13" & Today.Year, locForm.mskUnidadeGestora)
                            Sessao.Digita(locForm, locForm.mskDataReferencia, Today.ToString("MMyyyy"), locForm.mskUnidadeGestora)
                            Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locBem), locForm.mskcdAlmoxarifado)
                            Sessao.Preenche(locForm, locForm.mskcdMaterial, "", locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdClasseReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locForm.Close()

                            locForm = Sessao.Abre(Of frmInventarioMensal)(locMdi.mnuRInventarioAnual)
                            Sessao.Digita(locForm, locForm.mskDataReferencia, "1700", locForm.mskUnidadeGestora)
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Sub)

        Assert.Equal({"Data inválida.", "Produto não é material de consumo.", "Não existem dados a imprimir !", "O ano não pode ser menor que 1753."}, locMensagens)
        Assert.Empty(locRelatorio)
    End Sub

    ''' <summary>
    ''' The annual report takes each material's last closed month of the reference year, June,
    ''' and not December of the year before, whose month number is higher.
    ''' </summary>
    <Fact>
    Public Sub AnualNaoTomaUmMesMaiorDeAnoAnterior()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 7, 17.5D)
                            locDados.SaldoMensal(locAlmox, locPapel, New Date(Today.Year - 2, 12, 1), 40, 100)
                            locDados.SaldoMensal(locAlmox, locPapel, New Date(Today.Year - 1, 6, 1), 10, 25)

                            locLinhas = Sessao.Imprime(Of frmInventarioMensal)(locMdi.mnuRInventarioAnual, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskDataReferencia, CStr(Today.Year - 1), locForm.mskUnidadeGestora)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Contains("TOTAL FINANCEIRO DO ALMOXARIFADO: 25,00", locLinhas)
    End Sub

    ''' <summary>Inventário Mensal chosen while the Anual screen is open: the monthly screen opens.</summary>
    <Fact>
    Public Sub MensalAbreSuaTelaComOAnualAberto()
        Dim locTitulos As New List(Of String)
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAnual = Sessao.Abre(Of frmInventarioMensal)(locMdi.mnuRInventarioAnual)
                            Dim locMensal = Sessao.Abre(Of frmInventarioMensal)(locMdi.mnuRInventario)
                            locTitulos.Add(locAnual.Text)
                            locTitulos.Add(locMensal.Text)
                            locMensal.Close()
                            locAnual.Close()
                        End Sub)

        Assert.Equal({"Inventário Anual", "Inventário Mensal"}, locTitulos)
    End Sub

End Class
