Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Limpeza de Movimentação (frmLimpeza, modal): with a reference month and a reason typed, the
''' checks pass (balances implanted, the warehouses on the same movement month, the cut-off before the
''' last month turn) and the cleaning stops where it opens the database of old movements: CMVELHO.INI,
''' which names it, is not here (the code's own message); nothing is removed. A cut-off after a
''' warehouse's movement date is refused with the screen's message.
''' </summary>
Public Class LimpezaTests

    Private Shared Function Limpa(parMes As String) As List(Of String)
        Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
        Dim locMotivo As Integer = Telas.Proximo("Motivo", "cdMotivo")
        Dim locLancamento As Integer = Telas.Proximo("Movimento", "nrLancamento")
        Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Limpeza', 1)", locAlmoxarifado)
        Telas.Executa("INSERT INTO DataMovimento (cdAlmoxarifado, dtMovimento) VALUES (@p0, '2024-06-15')", locAlmoxarifado)
        Telas.Executa("INSERT INTO Saldo (cdAlmoxarifado, cdMaterial, sldQuantidade, sldValor, vlCustoMedio) VALUES (@p0, 1, 5, 50, 10)", locAlmoxarifado)
        Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, dtMovimento, qtdeEntrada, vlCustoItem) VALUES (@p0, @p1, 1, '2024-02-10', 5, 50)", locLancamento, locAlmoxarifado)
        Telas.Executa("INSERT INTO Motivo (cdMotivo, dsMotivo) VALUES (@p0, 'Teste Limpeza')", locMotivo)
        Try
            Using locMensagens As New Mensagens(DialogResult.Yes)
                Programa.NaTelaModal(Of Torravo.CM.frmLimpeza)(Sub() Telas.Menu("mnuLimpeza").PerformClick(),
                                                              Sub(locTela)
                                                                  Telas.Digita(locTela, "mskDataReferencia", parMes, "mskcdMotivo")
                                                                  Telas.Digita(locTela, "mskcdMotivo", CStr(locMotivo))
                                                                  Assert.Equal("Teste Limpeza", Telas.Campo(locTela, "lbldsMotivo").Text)
                                                                  Telas.Clica(locTela, "Grava")
                                                              End Sub)
                Assert.Equal(1, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0", locAlmoxarifado)))
                Return locMensagens.Textos
            End Using
        Finally
            For Each locTabela In {"Movimento", "Saldo", "DataMovimento", "Almoxarifado"}
                Telas.Executa("DELETE FROM " & locTabela & " WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
            Next
            Telas.Executa("DELETE FROM Motivo WHERE cdMotivo = @p0", locMotivo)
        End Try
    End Function

    <Fact>
    Public Sub StopsWhereTheDatabaseOfOldMovementsIsOpened()
        Programa.IniciaSessao()
        Programa.Executa(Sub() Assert.Equal({"Arquivo de inicialização CMVELHO.INI não localizado."}, Limpa("03/2024")))
    End Sub

    <Fact>
    Public Sub RefusesACutOffAfterAWarehousesMovementDate()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locTextos = Limpa("07/2024")
                             Assert.Single(locTextos)
                             Assert.StartsWith("Data Limite da Limpeza não pode ser maior que a data de Movimento do Almoxarifado ", locTextos(0))
                             Assert.EndsWith(", que é de 15/06/2024!", locTextos(0))
                         End Sub)
    End Sub

End Class
