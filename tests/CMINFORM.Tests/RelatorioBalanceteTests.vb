Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Balancete: Mensal (mnuRBalancete), Anual (mnuRBalanceteAnual) and por Período
''' (mnuRBalancetePeriodo), one screen (frmBalancete) that prints, for each warehouse, each
''' material's balance before the period, its entries and exits and the balance at its end, in
''' quantity and value, with the totals of the class, the warehouse and the report.
''' </summary>
Public Class RelatorioBalanceteTests

    ''' <summary>
    ''' A warehouse with 10 of a material bought at 2,50 on the last day of last year and 3
    ''' delivered today, with its closing balances of last December and of this month; the screen
    ''' of parMenu is filled by parPreenche and printed. Returns the report's lines and the messages.
    ''' </summary>
    Private Shared Function Imprime(parMenu As Func(Of mdiPrincipal, ToolStripItem), parPreenche As Action(Of frmBalancete, Integer), ByRef parMensagens As String(), ByRef parMaterial As Integer) As List(Of String)
        ' The data is built in locals inside the lambda and copied to the ByRef parameters
        ' afterwards, because Visual Basic does not allow ByRef parameters to be used inside a
        ' lambda.
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locMaterial As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("inAtualizouMovimento8Decimais", "-1")
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locMaterial = locDados.Material("PAPEL A4 DE TESTE")
                            ' The purchase is dated the last day of last year, before the start of
                            ' every period tested (this month, this year, 1 January to today), so
                            ' its 10 units count as the opening balance rather than as an entry.
                            Dim locDezembro = New Date(Today.Year - 1, 12, 31)
                            locDados.Nota(locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"), "501", locDezembro, locMaterial, 10, 2.5D)
                            ' Three units delivered today at 2,50 make an exit of 7,50 inside each
                            ' period.
                            locDados.Requisicao(locAlmox, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locMaterial, 3, 2.5D)
                            ' Last December closes at 10 units worth 25 (10 × 2,50), and this
                            ' month at 7 worth 17,50 (7 × 2,50), matching the movements above.
                            locDados.SaldoMensal(locAlmox, locMaterial, locDezembro, 10, 25)
                            locDados.SaldoMensal(locAlmox, locMaterial, Today, 7, 17.5D)

                            ' parPreenche receives the open form and the warehouse's code, so each
                            ' test fills only its own date fields.
                            locLinhas = Sessao.Imprime(Of frmBalancete)(parMenu(locMdi), locMensagens, Sub(locForm) parPreenche(locForm, locAlmox))
                        End Sub)
        parMensagens = locMensagens
        parMaterial = locMaterial
        Return locLinhas
    End Function

    ''' <summary>The material's line, the quantities and the values under it; the report's value totals.</summary>
    Private Shared Sub ConfereSaldos(parLinhas As List(Of String), parMaterial As Integer)
        ' The material's heading line is found by exact text, and if it is missing the whole
        ' report is shown in the failure message.
        Dim locMaterial = parLinhas.IndexOf(parMaterial & " PAPEL A4 DE TESTE UNIDADE DE TESTE")
        Assert.True(locMaterial >= 0, String.Join(vbLf, parLinhas))
        ' Two lines below the heading come the quantities: opening 10, entries 0, exits 3, closing
        ' 10 + 0 − 3 = 7.
        Assert.Equal("10,0000 0,0000 3,0000 7,0000 Q", parLinhas(locMaterial + 2))
        ' The values follow the same pattern: 25 + 0 − 7,50 = 17,50.
        Assert.Equal("25,00 0,00 7,50 17,50", parLinhas(locMaterial + 3))
        ' With one material in one warehouse, the grand financial total two lines below its
        ' heading must equal the material's values.
        Assert.Equal("25,00 0,00 7,50 17,50", parLinhas(parLinhas.IndexOf("TOTAL GERAL FINANCEIRO") + 2))
    End Sub

    <Fact>
    Public Sub MensalImprimeOsSaldosDoMes()
        Dim locMensagens As String() = Nothing
        Dim locMaterial As Integer
        Dim locLinhas = Imprime(Function(m) m.mnuRBalancete,
                                Sub(f, a)
                                    ' Digita types the month and year as MMyyyy, then moves focus
                                    ' to the field that follows.
                                    Sessao.Digita(f, f.mskDataReferencia, Today.ToString("MMyyyy"), f.mskCdUnidadeGestora)
                                    Sessao.Digita(f, f.mskcdAlmoxarifado, CStr(a), f.mskcdClasseReduzido)
                                End Sub, locMensagens, locMaterial)

        Assert.Contains("Mes/Ano Refêrencia: " & Today.ToString("MM/yyyy"), locLinhas)
        ConfereSaldos(locLinhas, locMaterial)
        ' The monthly screen asks whether to save a copy and then confirms it, and the full pair
        ' is checked here; the annual and period tests check only the last message.
        Assert.Equal({"Deseja salvar uma cópia do relatório no banco de dados?", "O Balancete referente ao Mês gerado foi armazenado com sucesso."}, locMensagens)
    End Sub

    <Fact>
    Public Sub AnualImprimeOsSaldosDoAno()
        Dim locMensagens As String() = Nothing
        Dim locMaterial As Integer
        Dim locLinhas = Imprime(Function(m) m.mnuRBalanceteAnual,
                                Sub(f, a)
                                    Sessao.Digita(f, f.mskAnoReferencia, CStr(Today.Year), f.mskCdUnidadeGestora)
                                    Sessao.Digita(f, f.mskcdAlmoxarifado, CStr(a), f.mskcdClasseReduzido)
                                End Sub, locMensagens, locMaterial)

        Assert.Contains("Ano Referência: " & Today.Year, locLinhas)
        ConfereSaldos(locLinhas, locMaterial)
        Assert.Equal("O Balancete referente ao Ano gerado foi armazenado com sucesso.", locMensagens.Last())
    End Sub

    <Fact>
    Public Sub PorPeriodoImprimeOsSaldosDoPeriodo()
        Dim locMensagens As String() = Nothing
        Dim locMaterial As Integer
        Dim locLinhas = Imprime(Function(m) m.mnuRBalancetePeriodo,
                                Sub(f, a)
                                    ' The period runs from 1 January to today, both typed as
                                    ' ddMMyyyy.
                                    Sessao.Preenche(f, f.locdtInicio, "0101" & Today.Year, f.locdtFim, Today.ToString("ddMMyyyy"), f.mskCdUnidadeGestora)
                                    Sessao.Digita(f, f.mskcdAlmoxarifado, CStr(a), f.mskcdClasseReduzido)
                                End Sub, locMensagens, locMaterial)

        Assert.Contains("Período:01/01/" & Today.Year & " a " & Today.ToString("dd/MM/yyyy"), locLinhas)
        ConfereSaldos(locLinhas, locMaterial)
        Assert.Equal("O Balancete referente ao Período gerado foi armazenado com sucesso.", locMensagens.Last())
    End Sub

    ''' <summary>
    ''' The screen's refusals: a period ending before it begins; a month after the warehouse's
    ''' movement month; a warehouse without closing balances (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaPeriodoInvertidoMesAlemDoMovimentoESemSaldos()
        Dim locPeriodo As String() = Nothing
        Dim locMes As String() = Nothing
        Dim locVazio As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Dim locAlmox As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("inAtualizouMovimento8Decimais", "-1")
                            locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")

                            ' The message count is taken before each step, so MensagensDesde
                            ' returns only the messages of that step.
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmBalancete)(locMdi.mnuRBalancetePeriodo)
                            ' The start date "1001" (10 January) comes after the end date "0101"
                            ' (1 January), so the period ends before it begins.
                            Sessao.Preenche(locForm, locForm.locdtInicio, "1001" & Today.Year, locForm.locdtFim, "0101" & Today.Year, locForm.mskCdUnidadeGestora)
                            locPeriodo = Sessao.MensagensDesde(locInicio)
                            locForm.Close()

                            locInicio = Sessao.Mensagens.Count
                            locForm = Sessao.Abre(Of frmBalancete)(locMdi.mnuRBalancete)
                            ' Next month lies beyond the warehouse's movement month, so printing
                            ' is refused with the warehouse named in the message.
                            Sessao.Digita(locForm, locForm.mskDataReferencia, Today.AddMonths(1).ToString("MMyyyy"), locForm.mskCdUnidadeGestora)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdClasseReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locMes = Sessao.MensagensDesde(locInicio)

                            locInicio = Sessao.Mensagens.Count
                            ' The same form is reused for the current month; this test creates no
                            ' closing balances, so nothing is printed.
                            Sessao.Digita(locForm, locForm.mskDataReferencia, Today.ToString("MMyyyy"), locForm.mskCdUnidadeGestora)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdClasseReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locVazio = Sessao.MensagensDesde(locInicio)
                            locRelatorio = Sessao.Relatorio()
                            locForm.Close()
                        End Sub)

        Assert.Equal({"Data de Emissão não pode ser maior que a data de movimento !"}, locPeriodo)
        Assert.Equal({"Mês de impressão do relatório não pode ser maior que o mês de movimento. " & vbCr & "Almoxarifado: " & locAlmox & " - ALMOXARIFADO DE TESTE."}, locMes)
        Assert.Equal({"Não existem dados a imprimir !"}, locVazio)
        Assert.Empty(locRelatorio)
    End Sub

End Class
