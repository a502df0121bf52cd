Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Prestação de contas > TCE/RJ (mnuTCERJ_2017): Modelo 17 and Modelo 20 are
''' documents of the management unit and the exercise with the footer the screen saves first;
''' Modelo 27 is the report of the period's values: opening, purchases, other entries,
''' requisitions, other exits and closing. The entry is enabled only for an entity of Rio de
''' Janeiro, which the tests' entity is not: the tests make it one (Sessao.Entidade) and click the entry.
''' </summary>
Public Class RelatorioTCERJ2017Tests

    ''' <summary>Runs parAcao; the footers it saves (one row a model) are removed unless they were there before.</summary>
    Private Shared Sub ComRodapes(parAcao As Action)
        ' These are the three footer tables the screen writes to when it prints. Each is checked
        ' here before the action runs.
        Dim locTabelas = {"RODAPE_RELATORIO_MODELO21_TCE_RJ", "RODAPE_RELATORIO_MODELO24_TCE_RJ", "RODAPE_RELATORIO_MODELO30_TCE_RJ"}
        ' Only tables that had no rows beforehand are emptied afterwards. Footers that already
        ' existed stay, even ones the action has overwritten.
        Dim locVazias = locTabelas.Where(Function(t) Cadastros.Valor("SELECT COUNT(*) FROM " & t).ToString() = "0").ToList()
        ' The cleanup sits in Finally, so an exception or failed assertion inside the action still
        ' removes the footers it saved.
        Try
            parAcao()
        Finally
            For Each locTabela In locVazias
                Cadastros.Executa("DELETE FROM " & locTabela)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ImprimeModelo17ComORodapeEModelo27ComOsValoresDoPeriodo()
        Dim locDocumento As List(Of String) = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locUnidade As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ComRodapes(Sub()
                                           Sessao.Entidade(locDados, "RJ", locMdi.mnuTCERJ_2017)
                                           Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                                           Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                                           ' This is the first day of last month, the start of the
                                           ' Modelo 27 period. For a date in March it is 1
                                           ' February: nota 500 on 31 January falls before the
                                           ' period, nota 501 on its first day, and the
                                           ' requisition today falls inside it.
                                           Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                                           locUnidade = "UNIDADE GESTORA DE TESTE " & locDados.UnidadeGestora
                                           ' Before the period: 4 bought at 2,00; in it 10 bought at 2,50 and 3 delivered.
                                           Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 4, vlCustoMedio = 2 WHERE nrLancamento = @p0", locDados.Nota(locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"), "500", locMesPassado.AddDays(-1), locPapel, 4, 2D))
                                           ' The running balance after nota 501 is set by hand: 4
                                           ' + 10 = 14 at 2,50.
                                           Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 14, vlCustoMedio = 2.5 WHERE nrLancamento = @p0", locDados.Nota(locAlmox, locDados.Fornecedor("OUTRO FORNECEDOR"), "501", locMesPassado, locPapel, 10, 2.5D))
                                           ' After the requisition of 3 the balance is 14 − 3 = 11
                                           ' at 2,50. The closing value asserted below is 11 ×
                                           ' 2,50 = 27,50.
                                           Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 11, vlCustoMedio = 2.5 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmox, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D))

                                           ' The callback prints Modelo 17 itself and keeps that
                                           ' document. What Sessao.Imprime returns, read below as
                                           ' Modelo 27, is the print made with the fields the
                                           ' callback leaves filled.
                                           locRelatorio = Sessao.Imprime(Of frmRelatorioTCERJ2017)(locMdi.mnuTCERJ_2017, locMensagens,
                                               Sub(locForm)
                                                   ' Exercise, management unit and signer's name are
                                                   ' what the Modelo 17 document is checked for. As the
                                                   ' refusal test shows, moving on to the next field is
                                                   ' what runs a field's check.
                                                   Sessao.Preenche(locForm, locForm.mskModelo21Exercicio, CStr(Today.Year),
                                                                   locForm.mskModelo21UnidadeGestora, CStr(locDados.UnidadeGestora),
                                                                   locForm.mskModelo21AutenticacaoNome, "FULANO DE TAL",
                                                                   locForm.mskModelo21AutenticacaoMatricula)
                                                   Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                                   ' The output is read right after the first print, so
                                                   ' the Modelo 17 document is held apart from the
                                                   ' report produced later.
                                                   locDocumento = Sessao.Relatorio()

                                                   ' Choosing Modelo 27 brings in its own filter
                                                   ' fields. DoEvents lets the form handle the change
                                                   ' before they are filled.
                                                   locForm.optModelo27.Checked = True
                                                   Application.DoEvents()
                                                   ' The final date goes in before the initial one.
                                                   ' When the initial date is left, it is compared with
                                                   ' a final date already set to today, and last
                                                   ' month's first day passes.
                                                   Sessao.Preenche(locForm, locForm.mskModelo30FiltroDataFinal, Today.ToString("ddMMyyyy"),
                                                                   locForm.mskModelo30FiltroDataInicial, locMesPassado.ToString("ddMMyyyy"),
                                                                   locForm.mskModelo30FiltroUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                                   locForm.mskModelo30FiltroAlmoxarifado, CStr(locAlmox),
                                                                   locForm.mskModelo30ResponsavelAlmoxarifadoNome)
                                               End Sub)
                                       End Sub)
                        End Sub)

        ' The PDF notice, raised by the Modelo 17 print, is the only message. The Modelo 27 print
        ' adds none.
        Assert.Equal({"Após preencher os dados necessários no documento gerado em Word ou Libre Office, antes de enviá-lo para a prestação de contas é necessário que este documento seja salvo no formato PDF conforme exigência do TCE/RJ."}, locMensagens)
        Dim locEsperado = {"nmorgaoentidade: " & locUnidade, "dtanoexercicio: " & Today.Year, "nome_elaborado: FULANO DE TAL", "nmmodelo: Modelo 17"}
        ' Where keeps the document's order, so this also requires the four lines to appear once
        ' each and in this order.
        Assert.Equal(locEsperado, locDocumento.Where(Function(l) locEsperado.Contains(l)).ToArray())
        Assert.Contains("NomeOrgao: " & locUnidade, locRelatorio)
        Assert.Contains("NumeroModelo: 27", locRelatorio)
        ' The values row sits three lines after the XMLTCERJ30 marker. It reads: opening 4 × 2,00
        ' = 8,00, purchases 10 × 2,50 = 25,00, no other entries, requisitions 3 × 2,50 = 7,50, no
        ' other exits, and closing 11 × 2,50 = 27,50.
        Assert.Equal("8,00 25,00 0,00 7,50 0,00 27,50", locRelatorio(locRelatorio.IndexOf("XMLTCERJ30") + 3))
    End Sub

    ''' <summary>
    ''' The screen's refusals (an exercise after this year, a period that ends before it begins) and
    ''' the footer saved with the print, read back when the screen opens again.
    ''' </summary>
    <Fact>
    Public Sub RecusaExercicioFuturoEPeriodoInvertidoEGuardaORodape()
        Dim locMensagens As String() = Nothing
        Dim locNome As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ComRodapes(Sub()
                                           Sessao.Entidade(locDados, "RJ", locMdi.mnuTCERJ_2017)
                                           locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                                           ' NaTela runs the steps on the open screen and gathers
                                           ' its messages. It returns no report lines.
                                           Sessao.NaTela(Of frmRelatorioTCERJ2017)(locMdi.mnuTCERJ_2017, locMensagens,
                                               Sub(locForm)
                                                   ' Next year's exercise, left by moving to the unit
                                                   ' field, gives the first message. The valid year
                                                   ' then replaces it.
                                                   Sessao.Digita(locForm, locForm.mskModelo21Exercicio, CStr(Today.Year + 1), locForm.mskModelo21UnidadeGestora)
                                                   Sessao.Preenche(locForm, locForm.mskModelo21Exercicio, CStr(Today.Year),
                                                                   locForm.mskModelo21UnidadeGestora, CStr(locDados.UnidadeGestora),
                                                                   locForm.mskModelo21AutenticacaoNome, "CICRANO DE TAL",
                                                                   locForm.mskModelo21AutenticacaoMatricula)
                                                   ' This print saves the footer with CICRANO DE TAL
                                                   ' and raises the PDF notice. Its output is read off
                                                   ' and not checked.
                                                   Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                                   Sessao.Relatorio()

                                                   locForm.optModelo27.Checked = True
                                                   Application.DoEvents()
                                                   ' The initial date of 1 January this year is left
                                                   ' with no final date typed, which gives the period
                                                   ' refusal.
                                                   Sessao.Digita(locForm, locForm.mskModelo30FiltroDataInicial, "0101" & Today.Year, locForm.mskModelo30FiltroDataFinal)
                                               End Sub)

                                           ' The screen is opened again while still inside
                                           ' ComRodapes, before the footer rows are removed. Its
                                           ' name field shows the name from the footer just saved.
                                           Dim locTela = Sessao.Abre(Of frmRelatorioTCERJ2017)(locMdi.mnuTCERJ_2017)
                                           locNome = locTela.mskModelo21AutenticacaoNome.Text
                                           locTela.Close()
                                       End Sub)
                        End Sub)

        ' The messages come in the order they were raised: exercise refusal, print notice, period
        ' refusal.
        Assert.Equal({"Ano do Exercício inválido.",
                      "Após preencher os dados necessários no documento gerado em Word ou Libre Office, antes de enviá-lo para a prestação de contas é necessário que este documento seja salvo no formato PDF conforme exigência do TCE/RJ.",
                      "Data Inicial não pode ser maior que a Data Final."}, locMensagens)
        Assert.Equal("CICRANO DE TAL", locNome)
    End Sub

    ''' <summary>An exercise after this year: Imprime refuses it again and prints no document.</summary>
    <Fact>
    Public Sub NaoImprimeModelo17DeExercicioFuturo()
        Dim locRelatorio As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ComRodapes(Sub()
                                           Sessao.Entidade(locDados, "RJ", locMdi.mnuTCERJ_2017)
                                           locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                                           ' Only the Modelo 17 fields are filled, with next
                                           ' year's exercise. Nothing else is chosen before
                                           ' Sessao.Imprime prints.
                                           locRelatorio = Sessao.Imprime(Of frmRelatorioTCERJ2017)(locMdi.mnuTCERJ_2017, locMensagens,
                                               Sub(locForm)
                                                   Sessao.Preenche(locForm, locForm.mskModelo21Exercicio, CStr(Today.Year + 1),
                                                                   locForm.mskModelo21UnidadeGestora, CStr(locDados.UnidadeGestora),
                                                                   locForm.mskModelo21AutenticacaoNome)
                                               End Sub)
                                       End Sub)
                        End Sub)

        ' Distinct is used because the same refusal comes both when the exercise field is left and
        ' when Imprime is pressed.
        Assert.Equal({"Ano do Exercício inválido."}, locMensagens.Distinct())
        ' The refused print yields no document lines.
        Assert.Empty(locRelatorio)
    End Sub

End Class
