Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Limpeza de Movimentação (frmLimpeza, modal): with a reference month and a reason typed, the
''' checks pass (balances implanted, the warehouses on the same movement month, the cut-off before the
''' last month turn) and the movements up to the month's last day are removed: the tables are emptied and
''' what follows the cut-off is copied back from CMVELHO, the copy of the database taken before the
''' cleaning (CMVELHO.INI: the schema cmvelho), and each material's balance of the month (SaldoMensal)
''' opens its movements on the cut-off; the balances (Saldo) are kept. A cut-off after a warehouse's
''' movement date is refused with the screen's message.
''' </summary>
Public Class LimpezaTests

    ''' <summary>
    ''' Limpa builds one warehouse whose movement date is 2024-06-15. It gets a balance of 5 and 50,
    ''' an entry of 7 on 2024-02-10, an exit of 2 on 2024-04-20, and a monthly balance of 7 and 70
    ''' stored under 32024 (month 3 of 2024). A reason is also created. Limpa then copies the
    ''' movement tables into cmvelho, runs frmLimpeza for parMes, lets parConfere inspect the result
    ''' and returns the messages shown.
    ''' </summary>
    Private Shared Function Limpa(parMes As String, parConfere As Action(Of Integer)) As List(Of String)
        Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
        Dim locMotivo As Integer = Telas.Proximo("Motivo", "cdMotivo")
        Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
        Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Limpeza', 1)", locAlmoxarifado)
        ' The refusal test depends on this date: its cut-off of 2024-07-31 lies after 2024-06-15,
        ' and the message it expects ends with this date.
        Telas.Executa("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, '2024-06-15')", locAlmoxarifado)
        Telas.Executa("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, 1, 5, 50, 10)", locAlmoxarifado)
        Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, dtMovimento, qtdeEntrada, qtdeSaida, vlCustoItem) VALUES (@p0, @p1, 1, 1, '2024-02-10', 7, 0, 10), (@p0 + 1, @p1, 1, 3, '2024-04-20', 0, 2, 10)", locLancamento, locAlmoxarifado)
        Telas.Executa("INSERT INTO SaldoMensal (cdAlmoxarifado, cdMaterial, mesAnoSaldo, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, 1, 32024, 7, 70, 10)", locAlmoxarifado)
        Telas.Executa("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'Teste Limpeza')", locMotivo)
        ' CMVELHO, the copy of the database taken before the cleaning.
        Telas.Executa("DROP SCHEMA IF EXISTS cmvelho CASCADE; CREATE SCHEMA cmvelho")
        ' The copies are taken after the inserts, so cmvelho already holds this test's rows when
        ' the cleaning copies back what follows the cut-off. Saldo is not in the list, since the
        ' balances stay where they are.
        For Each locTabela In {"Requisicao", "Recibo", "NotaFiscal", "SaldoMensal", "SaldoLocalFisicoMensal", "Movimento", "MovimentoLocalFisico", "MovimentoVencimento"}
            Telas.Executa("CREATE TABLE cmvelho." & locTabela & " AS SELECT * FROM " & locTabela)
        Next
        Try
            ' Yes answers the confirmation the cleaning asks for, so any stop comes from the
            ' screen's own checks.
            Using locMensagens As New Mensagens(DialogResult.Yes)
                Programa.NaTelaModal(Of Torravo.CM.frmLimpeza)(Sub() Telas.Menu("mnuLimpeza").PerformClick(),
                                                              Sub(locTela)
                                                                  Telas.Preenche(locTela, "mskDataReferencia", parMes, "mskcdMotivo", CStr(locMotivo))
                                                                  ' This checks that the typed reason code was
                                                                  ' resolved to its description, so Grava runs with a
                                                                  ' valid reason.
                                                                  Assert.Equal("Teste Limpeza", Telas.Campo(locTela, "lbldsMotivo").Text)
                                                                  Telas.Clica(locTela, "Grava")
                                                              End Sub)
                ' parConfere runs inside the Try, before the Finally deletes the rows, so it sees
                ' the tables exactly as the cleaning left them.
                parConfere(locAlmoxarifado)
                Return locMensagens.Textos
            End Using
        Finally
            ' Rows are removed by warehouse code, and the reason is removed by its own code.
            ' Dropping cmvelho removes the copies, so the next run starts from a fresh schema.
            For Each locTabela In {"Movimento", "Saldo", "SaldoMensal", "DataMovimento", "Almoxarifado"}
                Telas.Executa("DELETE FROM " & locTabela & " WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
            Next
            Telas.Executa("DELETE FROM Motivo WHERE cdMotivo = @p0", locMotivo)
            Telas.Executa("DROP SCHEMA cmvelho CASCADE")
        End Try
    End Function

    <Fact>
    Public Sub RemovesTheMovementsUpToTheCutOffAndKeepsTheBalances()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locTextos = Limpa("03/2024", Sub(parAlmoxarifado)
                                                                  ' Worked example for 03/2024, whose cut-off is
                                                                  ' 2024-03-31. The 2024-02-10 entry of 7 is gone,
                                                                  ' replaced by an opening movement with operation 0
                                                                  ' on 2024-03-31, entry 7 and value 70, taken from
                                                                  ' the monthly balance. The 2024-04-20 exit of 2
                                                                  ' remains. The CASE shows sldValor only for
                                                                  ' operation 0, so the exit's last field is empty.
                                                                  Assert.Equal({"0|2024-03-31|7.00000000|0.00000000|70.00", "3|2024-04-20|0.00000000|2.00000000|"},
                                                                               Telas.Linhas("SELECT cdOperacao, to_char(dtMovimento, 'YYYY-MM-DD'), qtdeEntrada, qtdeSaida, CASE cdOperacao WHEN 0 THEN sldValor END FROM Movimento WHERE cdAlmoxarifado = @p0 ORDER BY dtMovimento", parAlmoxarifado))
                                                                  ' The balance is still 5 and 50, which is the entry
                                                                  ' of 7 minus the exit of 2; the cleaning does not
                                                                  ' recompute it.
                                                                  Assert.Equal({"5.00000000|50.00"}, Telas.Linhas("SELECT sldQuantidade, sldValor FROM Saldo WHERE cdAlmoxarifado = @p0", parAlmoxarifado))
                                                              End Sub)
                             Assert.Equal({"Término da Limpeza do Banco de dados !"}, locTextos)
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesACutOffAfterAWarehousesMovementDate()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' 07/2024 gives a cut-off of 2024-07-31, which is later than the
                             ' movement date of 2024-06-15, so the cleaning is refused and both
                             ' movements remain.
                             Dim locTextos = Limpa("07/2024", Sub(parAlmoxarifado) Assert.Equal(2, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", parAlmoxarifado))))
                             Assert.Single(locTextos)
                             ' The text is checked only at its start and end because the middle
                             ' names the warehouse, whose code changes from run to run.
                             Assert.StartsWith("Data Limite da Limpeza não pode ser maior que a data de Movimento do Almoxarifado ", locTextos(0))
                             Assert.EndsWith(", que é de 15/06/2024!", locTextos(0))
                         End Sub)
    End Sub

    <Fact>
    Public Sub RefusesTheCleaningWhileTheYearIsIntegratedWithTheCP()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locUG As Integer = Telas.Proximo("ParametrosIntegracaoCMCP", "cdUnidadeGestora", 9000)
                             ' idIntegracao 2 is the state that the CP test switches off, so the
                             ' integration is active for 2024, the year of the reference month.
                             Telas.Executa("INSERT INTO ParametrosIntegracaoCMCP (dtExercicio, cdUnidadeGestora, dsCaminho, idIntegracao) VALUES (2024, @p0, '/tmp/cm-teste-cp', 2)", locUG)
                             Try
                                 ' Nothing was removed: the 2024-02-10 entry, which lies before
                                 ' the cut-off, is still there, and no opening movement was added.
                                 Dim locTextos = Limpa("03/2024", Sub(parAlmoxarifado) Assert.Equal({"1|2024-02-10", "3|2024-04-20"}, Telas.Linhas("SELECT cdOperacao, to_char(dtMovimento, 'YYYY-MM-DD') FROM Movimento WHERE cdAlmoxarifado = @p0 ORDER BY dtMovimento", parAlmoxarifado)))
                                 ' Once on leaving the month, once on Grava, which then stops.
                                 Assert.Equal(Enumerable.Repeat("Integração com o CP ativa no exercício selecionado, Limpeza de Movimentação não permitida.", 2), locTextos)
                             Finally
                                 Telas.Executa("DELETE FROM ParametrosIntegracaoCMCP WHERE cdUnidadeGestora = @p0", locUG)
                             End Try
                         End Sub)
    End Sub

    ''' <summary>
    ''' From the first day of a month on (optDe): the movements of every warehouse from that day are
    ''' removed with their requisitions, also where two warehouses number a requisition alike; a
    ''' second cleaning in the same session runs as well.
    ''' </summary>
    <Fact>
    Public Sub RemovesTheRequisitionsOfEveryWarehouseFromTheMonthOn()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             ' This test builds its own data: two warehouses with consecutive
                             ' codes.
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Dim locMotivo As Integer = Telas.Proximo("Motivo", "cdMotivo")
                             Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
                             For Each locCodigo In {locAlmoxarifado, locAlmoxarifado + 1}
                                 Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Limpeza', 1)", locCodigo)
                                 Telas.Executa("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, '2024-06-15')", locCodigo)
                                 Telas.Executa("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, 1, 5, 50, 10)", locCodigo)
                                 ' Both warehouses get a requisition with the same number,
                                 ' TL9/2024, so the removal must match requisitions by warehouse
                                 ' as well as by number.
                                 Telas.Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, dtRequisicao) VALUES (@p0, 'TL9/2024', '2024-04-10')", locCodigo)
                             Next
                             ' There is one movement per warehouse, on 2024-04-10 and 2024-04-11,
                             ' and both cite TL9/2024 as their document and requisition.
                             Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, nrDocumento, nrRequisicao, dtMovimento, qtdeEntrada, qtdeSaida, vlCustoItem) VALUES (@p0, @p1, 1, 1, 'TL9/2024', 'TL9/2024', '2024-04-10', 0, 2, 10), (@p0 + 1, @p1 + 1, 1, 1, 'TL9/2024', 'TL9/2024', '2024-04-11', 0, 3, 10)", locLancamento, locAlmoxarifado)
                             Telas.Executa("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'Teste Limpeza')", locMotivo)
                             Try
                                 Using locMensagens As New Mensagens(DialogResult.Yes)
                                     ' The screen is opened from the menu twice in the same
                                     ' session. The first run, 04/2024 with optDe, removes
                                     ' everything from 2024-04-01 on, which covers both movements.
                                     ' The second run, 03/2024, then finds no movements and shows
                                     ' the second expected message.
                                     For Each locMes In {"04/2024", "03/2024"}
                                         Programa.NaTelaModal(Of Torravo.CM.frmLimpeza)(Sub() Telas.Menu("mnuLimpeza").PerformClick(),
                                                                                       Sub(locTela)
                                                                                           ' optDe is ticked before the month is typed, so the
                                                                                           ' cleaning works from the month's first day on.
                                                                                           locTela.optDe.Checked = True
                                                                                           Telas.Preenche(locTela, "mskDataReferencia", locMes, "mskcdMotivo", CStr(locMotivo))
                                                                                           Telas.Clica(locTela, "Grava")
                                                                                       End Sub)
                                     Next
                                     Assert.Equal({"Término da Limpeza do Banco de dados !", "Não há movimentações cadastradas até o período informado!"}, locMensagens.Textos)
                                 End Using
                                 ' No requisition with that number is left in either warehouse.
                                 Assert.Empty(Telas.Linhas("SELECT cdAlmoxarifado FROM Requisicao WHERE nrRequisicao = 'TL9/2024'"))
                                 Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado IN (@p0, @p0 + 1)", locAlmoxarifado)))
                             Finally
                                 ' Requisicao is included here because this test inserted
                                 ' requisitions for both warehouses.
                                 For Each locTabela In {"Requisicao", "Movimento", "Saldo", "DataMovimento", "Almoxarifado"}
                                     Telas.Executa("DELETE FROM " & locTabela & " WHERE cdAlmoxarifado IN (@p0, @p0 + 1)", locAlmoxarifado)
                                 Next
                                 Telas.Executa("DELETE FROM Motivo WHERE cdMotivo = @p0", locMotivo)
                             End Try
                         End Sub)
    End Sub

End Class
