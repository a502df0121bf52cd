Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Virada Mensal: the menu entry opens frmViradaMensal, the warehouse typed into it is loaded
''' with its movement date, Grava closes that month (its balances kept as the month's closing, the
''' movement date on the 1st of the next month) and Exclui undoes it.
''' </summary>
Public Class ViradaMensalTests

    Private Const ALMOXARIFADO As Integer = 9901

    ' The test's warehouse: March 2024 open, one material with 5 units worth 50.
    Private Shared Sub PreparaAlmoxarifado()
        ApagaAlmoxarifado()
        Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado) VALUES (@p0, @p1)", ALMOXARIFADO, "Teste Virada")
        Telas.Executa("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, @p1)", ALMOXARIFADO, New Date(2024, 3, 15))
        Telas.Executa("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, 1, 5, 50, 10)", ALMOXARIFADO)
    End Sub

    Private Shared Sub ApagaAlmoxarifado()
        For Each locTabela In {"SaldoMensal", "SaldoLocalFisicoMensal", "Saldo", "DataMovimento", "Almoxarifado"}
            Telas.Executa("DELETE FROM " & locTabela & " WHERE cdAlmoxarifado = @p0", ALMOXARIFADO)
        Next
    End Sub

    <Fact>
    Public Sub ClosesTheMonthOfAWarehouseAndUndoesIt()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             PreparaAlmoxarifado()
                             Using locMensagens As New Mensagens(DialogResult.Yes)
                                 Dim locTela = Telas.Abre("mnuVirada")
                                 Assert.Equal("Virada Mensal", locTela.Text)

                                 Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(ALMOXARIFADO), "mskdtMovimento")
                                 Assert.Equal("15/03/2024", Telas.Campo(locTela, "mskdtMovimento").Text)

                                 Telas.Clica(locTela, "Grava")
                                 Assert.Equal(CDate("2024-04-01"), CDate(Telas.Valor("SELECT dtMovimento FROM DataMovimento WHERE cdAlmoxarifado = @p0", ALMOXARIFADO)))
                                 Assert.Equal(5D, CDec(Telas.Valor("SELECT sldQuantidade FROM SaldoMensal WHERE cdAlmoxarifado = @p0 AND mesAnoSaldo = 32024 AND cdMaterial = 1", ALMOXARIFADO)))

                                 ' The month is closed: the same warehouse now opens on April, and Exclui reopens March.
                                 Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(ALMOXARIFADO), "mskdtMovimento")
                                 Assert.Equal("01/04/2024", Telas.Campo(locTela, "mskdtMovimento").Text)
                                 Telas.Clica(locTela, "Exclui")
                                 Assert.Equal(CDate("2024-03-01"), CDate(Telas.Valor("SELECT dtMovimento FROM DataMovimento WHERE cdAlmoxarifado = @p0", ALMOXARIFADO)))
                                 Assert.Null(Telas.Valor("SELECT sldQuantidade FROM SaldoMensal WHERE cdAlmoxarifado = @p0", ALMOXARIFADO))

                                 Assert.DoesNotContain(locMensagens.Textos, Function(t) t.StartsWith("Erro"))
                                 locTela.Close()
                             End Using
                             ApagaAlmoxarifado()
                         End Sub)
    End Sub

End Class
