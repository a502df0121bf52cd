Imports Xunit

''' <summary>
''' Movimentações\Transferência de Local Físico (frmTransferenciaLocalFisico, clrTransferenciaLocalFisico
''' in mode LOCALFISICO): part of a material's balance at one physical place of the storeroom is
''' moved to two other places; the places' balances and movements change, the storeroom's balance
''' does not.
''' </summary>
Public Class TransferenciaLocalFisicoTests

    <Fact>
    Public Sub MovesABalanceFromOnePlaceToTwoOthers()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                  ' Place control is turned on for the material, with -1 as the
                                  ' integer VB gives True.
                                  SULibrary.modSUSQL.supExecutaParametros("UPDATE Produto SET inControleLocalFisico = -1 WHERE cdMaterial = @p0", locMaterial)
                                  ' The storeroom balance is 10 at 2.5, worth 25, which the last
                                  ' assertion expects unchanged.
                                  locCadastros.Saldo(locAlmox, locMaterial, 10D, 2.5D)
                                  Dim locOrigem As Integer = locCadastros.LocalFisico
                                  ' Two further places are made as destinations; the balance sits
                                  ' at locOrigem.
                                  Dim locDestinos = {locCadastros.OutroLocalFisico(), locCadastros.OutroLocalFisico()}

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = DirectCast(Telas.Abre("mnuTransfereLocalFisico"), Torravo.CM.frmTransferenciaLocalFisico)
                                      ' The header is typed, stopping on the origin place field,
                                      ' where each transfer line starts.
                                      Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifadoOrigem, CStr(locAlmox),
                                                         locTela.mskcdMaterial, CStr(locMaterial), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                                                         locTela.mskcdLocalFisicoOrigem)
                                      ' Each item is {destination, quantity}: 4 go to the first
                                      ' place and 3 to the second. Each pass types origin,
                                      ' destination and quantity, then returns to the origin field
                                      ' for the next line.
                                      For Each locItem In {New Integer() {locDestinos(0), 4}, New Integer() {locDestinos(1), 3}}
                                          Cadastros.Preenche(locTela, locTela.mskcdLocalFisicoOrigem, CStr(locOrigem),
                                                             locTela.mskcdLocalFisicoDestino, CStr(locItem(0)),
                                                             locTela.txtqtdeMaterial, CStr(locItem(1)), locTela.mskcdLocalFisicoOrigem)
                                      Next
                                      ' No message at all is expected from recording.
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Empty(locMensagens.Textos)
                                      locTela.Close()
                                  End Using

                                  ' Worked numbers: the origin keeps 10 - 4 - 3 = 3, worth 3 × 2.5
                                  ' = 7.5. The places hold 4 (worth 10) and 3 (worth 7.5). The
                                  ' movement query below leaves out rows whose entry plus exit is
                                  ' 10, which drops the opening 10 and keeps the four moves of 4
                                  ' and 3.
                                  Assert.Equal({locOrigem & "|3|7.5", locDestinos(0) & "|4|10", locDestinos(1) & "|3|7.5"},
                                               Cadastros.Linhas("SELECT cdLocalFisicoReduzido, sldQuantidade, sldValor FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 ORDER BY 1", locAlmox, locMaterial))
                                  ' Each line: an exit at the origin, an entry at its destination, with the balance after it.
                                  Assert.Equal({locOrigem & "|0|4|6", locDestinos(0) & "|4|0|4", locOrigem & "|0|3|3", locDestinos(1) & "|3|0|3"},
                                               Cadastros.Linhas("SELECT cdLocalFisicoReduzido, qtdeEntrada, qtdeSaida, sldQuantidade FROM MovimentoLocalFisico WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 AND qtdeEntrada + qtdeSaida <> 10 ORDER BY nrLancamento", locAlmox, locMaterial))
                                  ' Moves between places leave the storeroom's own balance at 10,
                                  ' worth 25.
                                  Assert.Equal("10|25", Cadastros.Linhas("SELECT sldQuantidade, sldValor FROM Saldo WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1", locAlmox, locMaterial).Single())
                              End Sub)
    End Sub

End Class
