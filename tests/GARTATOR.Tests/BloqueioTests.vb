Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Suporte\Bloqueio de Movimentação: a warehouse typed into frmBloqueio is blocked up to the month
''' typed (kept as its last day, the movements recalculated from that day) with the reason logged in
''' MovimentoBloqueio; the block and its reason come back when the warehouse is typed again, and
''' Desbloqueio clears it. A warehouse the user may not use, and a date left as it was, are refused
''' with the screen's messages; Limpa clears the screen without refusing the field left again.
''' </summary>
Public Class BloqueioTests

    <Fact>
    Public Sub BlocksAWarehouseUpToAMonthAndUnblocksIt()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locAlmoxarifado As Integer = Telas.Proximo("Almoxarifado", "cdAlmoxarifado")
                             Telas.Executa("INSERT INTO Almoxarifado (cdAlmoxarifado, dsAlmoxarifado, cdUnidadeGestora) VALUES (@p0, 'Teste Bloqueio', 1), (@p0 + 1, 'Teste Bloqueio sem acesso', 1)", locAlmoxarifado)
                             Telas.Executa("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", SULibrary.modSULIB.glbCdUsuario, locAlmoxarifado)
                             Try
                                 Using locMensagens As New Mensagens()
                                     Dim locTela = Telas.Abre("mnuBloqueio")
                                     Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(locAlmoxarifado + 1))
                                     ' Limpa (no validation) clears the screen without refusing the field again.
                                     Telas.Clica(locTela, "Limpa")
                                     Assert.Equal({"Acesso não permitido a este almoxarifado."}, locMensagens.Textos)
                                     Assert.NotEqual(CStr(locAlmoxarifado + 1), Telas.Campo(locTela, "mskcdAlmoxarifado").Text)
                                     locMensagens.Textos.Clear()
                                     Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(locAlmoxarifado), "mskdtBloqueio")
                                     DirectCast(Telas.Campo(locTela, "optBloqueio"), RadioButton).Checked = True
                                     Telas.Preenche(locTela, "mskdtBloqueio", "03/2024", "txtdsMotivo", "Teste Bloqueio fechamento")
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Empty(locMensagens.Textos)
                                     Assert.Equal({"2024-03-31"}, Telas.Linhas("SELECT to_char(dtBloqueio, 'YYYY-MM-DD') FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado))
                                     Assert.Equal({"1|2024-03-31|Teste Bloqueio fechamento"}, Telas.Linhas("SELECT inTipoMovimento, to_char(dtBloqueio, 'YYYY-MM-DD'), dsMotivo FROM MovimentoBloqueio WHERE cdAlmoxarifado = @p0", locAlmoxarifado))
                                     Assert.Equal({"Recálculo do movimento a partir de 31/03/2024 - almoxarifado " & locAlmoxarifado}, Telas.Linhas("SELECT dsMensagem FROM MensagemErro WHERE dsFuncao = 'Recalculo' AND dsMensagem LIKE 'Recálculo do movimento%'"))

                                     ' Typed again: the block and its reason come back; the same date is refused; Desbloqueio clears it.
                                     Telas.Digita(locTela, "mskcdAlmoxarifado", CStr(locAlmoxarifado))
                                     Assert.Equal("032024", Telas.Campo(locTela, "mskdtBloqueio").Text)
                                     Assert.Equal("Teste Bloqueio fechamento", Telas.Campo(locTela, "txtdsMotivo").Text)
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Equal({"Não houve alteração na data de bloqueio."}, locMensagens.Textos)
                                     DirectCast(Telas.Campo(locTela, "optDesbloqueio"), RadioButton).Checked = True
                                     Telas.Digita(locTela, "txtdsMotivo", "Teste Bloqueio reabertura")
                                     Telas.Clica(locTela, "Grava")
                                     Assert.Null(Telas.Valor("SELECT dtBloqueio FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado))
                                     Assert.Equal(2, CInt(Telas.Valor("SELECT COUNT(*) FROM MovimentoBloqueio WHERE cdAlmoxarifado = @p0", locAlmoxarifado)))
                                     locTela.Close()
                                 End Using
                             Finally
                                 Telas.Executa("DELETE FROM MovimentoBloqueio WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM PermissaoAlmoxarifado WHERE cdAlmoxarifado = @p0", locAlmoxarifado)
                                 Telas.Executa("DELETE FROM Almoxarifado WHERE cdAlmoxarifado IN (@p0, @p0 + 1)", locAlmoxarifado)
                             End Try
                         End Sub)
    End Sub

End Class
