Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Recálculo do Movimento: for the warehouse and date typed into frmRecalculoMovimento, the
''' movements are recalculated (running balances, the exit's cost at the average cost) and the
''' warehouse's balance is set from them; the screen's closing message is shown. A movement taking the
''' balance below zero is reported and leaves the balance as it was.
''' </summary>
Public Class RecalculoTests

    ''' <summary>
    ''' Builds one warehouse, one material and two movements, then runs parAcao with the three
    ''' codes. Afterwards it deletes the rows, even when an assertion fails. The movements are an
    ''' entry of 10 at 2.5 each and, the next day, an exit of parSaida. The caller's parSaida
    ''' decides whether the balance stays at or above zero.
    ''' </summary>
    Private Shared Sub ComMovimentos(parSaida As Integer, parAcao As Action(Of Integer, Integer, Integer))
        Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
        Dim locMaterial As Integer = Telas.Proximo("Produto", "cdMaterial")
        ' The entry gets code nrLancamento and the exit gets that code + 1. The negative-balance
        ' message names the exit by that second code.
        Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
        Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, 'Teste Recalculo')", locAlmoxarifado)
        Telas.Executa("INSERT INTO Produto (cdMaterial, dsMaterial, tpMaterial) VALUES (@p0, 'Teste Recalculo', 1)", locMaterial)
        ' The exit's vlCustoItem is stored as 0. Its cost is expected to come from the
        ' recalculation at the average cost, not from this value.
        Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, dtMovimento, qtdeEntrada, qtdeSaida, vlCustoItem) VALUES (@p0, @p1, @p2, '2024-03-05', 10, 0, 2.5), (@p0 + 1, @p1, @p2, '2024-03-06', 0, @p3, 0)",
                      locLancamento, locAlmoxarifado, locMaterial, parSaida)
        ' The stored balance of 99 / 99 / 1 matches no result of the movements. A changed balance
        ' shows the recalculation wrote it, and an unchanged one shows it was kept.
        Telas.Executa("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, @p1, 99, 99, 1)", locAlmoxarifado, locMaterial)
        Try
            parAcao(locAlmoxarifado, locMaterial, locLancamento)
        Finally
            ' Movements and balances are deleted before the material and the warehouse they point
            ' to.
            Telas.Executa("DELETE FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
            Telas.Executa("DELETE FROM Saldo WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
            Telas.Executa("DELETE FROM Produto WHERE cdMaterial = @p0", locMaterial)
            Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the recalculation from a date before both movements and returns every message text, in
    ''' order. The confirmation question is first and the closing message second.
    ''' </summary>
    Private Shared Function Recalcula(parAlmoxarifado As Integer) As List(Of String)
        ' The Yes passed in is the answer to the confirmation question. The recalculation goes on
        ' to its closing message only after that answer.
        Using locMensagens As New Mensagens(DialogResult.Yes)
            Dim locTela = Telas.Abre("mnuRecalculo")
            Assert.Equal("Recálculo de Movimento", locTela.Text)
            ' The date is typed after the warehouse, and the last name given is the control the
            ' focus moves to before the click.
            Telas.Preenche(locTela, "txtcdAlmoxarifado", CStr(parAlmoxarifado), "txtdtMovimento", "01/03/2024", "cmdRecalcula")
            ' The click goes through the button itself. Events are processed afterwards so that
            ' the closing message is shown before the screen closes.
            DirectCast(Telas.Campo(locTela, "cmdRecalcula"), Button).PerformClick()
            Programa.ProcessaEventos()
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    ''' <summary>
    ''' With an exit of 4, the recalculation runs without errors. Each movement gets its running
    ''' balance, and the warehouse balance is set from the last one.
    ''' </summary>
    <Fact>
    Public Sub RecalculatesTheBalancesOfAWarehouse()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' Exit of 4 against an entry of 10 leaves 6, so the balance stays
                             ' positive.
                             ComMovimentos(4, Sub(parAlmoxarifado, parMaterial, parLancamento)
                                                  Dim locTextos = Recalcula(parAlmoxarifado)
                                                  Assert.Equal("Confirma o recálculo do movimento a partir de 01/03/2024?", locTextos(0))
                                                  ' The screen reads the statistics from MensagemErro without ORDER BY, so its lines may come in any order.
                                                  Assert.StartsWith("Término do recálculo." & vbNewLine & vbNewLine, locTextos(1))
                                                  Assert.Contains("Recálculo do movimento a partir de 01/03/2024 - almoxarifado " & parAlmoxarifado, locTextos(1))
                                                  ' One material was recalculated and none failed.
                                                  Assert.Contains("Materiais recalculados: 1; com erro: 0", locTextos(1))
                                                  ' Entry: 10 × 2.50 = 25.00, average 2.50. Exit: 10 −
                                                  ' 4 = 6, and 6 × 2.50 = 15.00, with the average
                                                  ' unchanged.
                                                  Assert.Equal({"10.00000000|25.00|2.50000000", "6.00000000|15.00|2.50000000"},
                                                               Telas.Linhas("SELECT sldQuantidade, sldValor, vlCustoMedio FROM Movimento WHERE cdAlmoxarifado = @p0 ORDER BY nrLancamento", parAlmoxarifado))
                                                  ' The warehouse balance takes the last movement's 6
                                                  ' / 15.00 in place of the 99 / 99 stored before.
                                                  Assert.Equal({"6.00000000|15.00"}, Telas.Linhas("SELECT sldQuantidade, sldValor FROM Saldo WHERE cdAlmoxarifado = @p0", parAlmoxarifado))
                                              End Sub)
                         End Sub)
    End Sub

    ''' <summary>
    ''' An exit of 12 against an entry of 10 would give −2, which the screen reports instead of
    ''' recalculating.
    ''' </summary>
    <Fact>
    Public Sub ReportsABalanceBelowZeroAndKeepsTheBalance()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ComMovimentos(12, Sub(parAlmoxarifado, parMaterial, parLancamento)
                                                   Dim locTextos = Recalcula(parAlmoxarifado)
                                                   ' The error names the material, the warehouse and
                                                   ' the exit's code (code + 1), where the balance
                                                   ' would go below zero.
                                                   Assert.StartsWith("Ocorreram erros no recálculo do movimento:" & vbNewLine & vbNewLine &
                                                                     "Material " & parMaterial & " do almoxarifado " & parAlmoxarifado & ": o saldo ficaria negativo no lançamento " & parLancamento + 1 & " (Recálculo).", locTextos(1))
                                                   ' The stored 99 / 99 is still there, so the failed
                                                   ' material's warehouse balance was not written.
                                                   Assert.Equal({"99.00000000|99.00"}, Telas.Linhas("SELECT sldQuantidade, sldValor FROM Saldo WHERE cdAlmoxarifado = @p0", parAlmoxarifado))
                                               End Sub)
                         End Sub)
    End Sub

End Class
