Imports Xunit

''' <summary>
''' Movimentações\Conferência da Nota (frmConferencia, clrConferencia): the notas whose items still
''' need their check and carry commitments to settle are listed with their items; the settlement
''' goes to the accounting system (GARMETIX CP), which is not here, and the screen says so.
''' </summary>
Public Class ConferenciaTests

    <Fact>
    Public Sub ListsANotaToCheckAndRefusesTheSettlementWithoutTheAccountingSystem()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMaterial1 As Integer = locCadastros.Material(locUnidade)
                                  Dim locMaterial2 As Integer = locCadastros.Material(locUnidade)
                                  NotaCompraTests.GravaNota(locCadastros, locAlmox, locCadastros.Fornecedor(), "123", locMaterial1, locMaterial2)
                                  ' What the accounting integration leaves on a nota bought under a commitment: its items to check,
                                  ' the commitment of each and the settlement pending.
                                  SULibrary.modSUSQL.supExecutaParametros("UPDATE ItemNota SET InNecessitaConferencia = -1 WHERE cdAlmoxarifado = @p0", locAlmox)
                                  SULibrary.modSUSQL.supExecutaParametros("INSERT INTO ItemNotaEmpenho (cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, cdMaterial, nrEmpenho, qtdeEmpenho)" &
                                                                          " SELECT cdAlmoxarifado, cdFornecedor, nrNota, nrSerie, cdMaterial, @p1, qtdeMaterial FROM ItemNota WHERE cdAlmoxarifado = @p0", locAlmox, "7/" & Today.Year)
                                  SULibrary.modSUSQL.supExecutaParametros("INSERT INTO MovimentoLiquidacaoEmp (nrLancamento, inConferencia, chMovimentoCP) SELECT nrLancamento, -1, 0 FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 7", locAlmox)
                                  Try
                                      Using locMensagens As New Mensagens()
                                          Dim locTela = DirectCast(Telas.Abre("mnuConferencia"), Torravo.CM.frmConferencia)
                                          Telas.Clica(locTela, "Consulta")
                                          Assert.Empty(locMensagens.Textos)
                                          Assert.Equal({"123|1|" & Today.ToString("dd/MM/yyyy") & "|Fornecedor de teste|1|22,00|Não"}, Telas.Celulas(Telas.Grade(locTela, "trgNotaFiscal")))
                                          ' The items' query has no ORDER BY: they come in the database's order, compared by material code.
                                          Assert.Equal({locMaterial1 & "|Material de teste " & locMaterial1 & "|7/" & Today.Year & "|4,0000|4,0000|12,00",
                                                        locMaterial2 & "|Material de teste " & locMaterial2 & "|7/" & Today.Year & "|2,0000|2,0000|10,00"},
                                                       Telas.Celulas(Telas.Grade(locTela, "trgItemsNota")).OrderBy(Function(l) CInt(l.Split("|"c)(0))))
                                          Telas.Clica(locTela, "Grava")
                                          Assert.Equal("Não existe integração com o sistema GARMETIX CP ativa.", locMensagens.Textos.Last())
                                          locTela.Close()
                                      End Using
                                      Assert.Equal({"-1", "-1"}, Cadastros.Linhas("SELECT InNecessitaConferencia FROM ItemNota WHERE cdAlmoxarifado = @p0", locAlmox))
                                  Finally
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM MovimentoLiquidacaoEmp WHERE nrLancamento IN (SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = @p0)", locAlmox)
                                  End Try
                              End Sub)
    End Sub

End Class
