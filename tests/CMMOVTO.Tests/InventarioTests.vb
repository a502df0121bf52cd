Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimentações\Inventário de Almoxarifado (frmInventario, clrInventario): an inventory opened on a
''' storeroom lists its materials; the counts typed in as adjustments are applied when the inventory
''' is closed with its final date and reason.
''' </summary>
Public Class InventarioTests

    ''' <summary>Opens the screen and types the inventory's opening: number, storeroom, start date, person in charge; then shows the Movimentação tab.</summary>
    Friend Shared Function AbreInventario(parInventario As Integer, parAlmox As Integer) As Torravo.CM.frmInventario
        ' DirectCast throws if the menu entry opens anything other than frmInventario, so a menu
        ' wired to the wrong form fails here rather than at the first field.
        Dim locTela = DirectCast(Telas.Abre("mnuInventarioAlmoxarifado"), Torravo.CM.frmInventario)
        ' Controls and texts go in pairs. The trailing txtdsObservacao has no text: as in
        ' DigitaMaterial, ending on a further control lets the person-in-charge field be left, so
        ' its Leave runs.
        Cadastros.Preenche(locTela, locTela.mskcdInventario, CStr(parInventario), locTela.mskcdAlmoxarifado, CStr(parAlmox),
                           locTela.mskdtInicio, Today.ToString("dd/MM/yyyy"), locTela.txtnmResponsavel, "Responsável de teste",
                           locTela.txtdsObservacao)
        ' Tab 1 holds the material and operation fields that Acerto types into. Tab 2 holds the
        ' closing fields used before Grava.
        locTela.SSTab.SelectedIndex = 1
        ' Lets the tab change and the events it raises run before the caller starts typing on that
        ' tab.
        Programa.ProcessaEventos()
        ' The form is returned still open, and each caller closes it.
        Return locTela
    End Function

    ''' <summary>Types a material, picks the operation (1 Acerto Acrescentar, 2 Acerto Baixar) and types its quantity.</summary>
    Friend Shared Sub Acerto(parTela As Torravo.CM.frmInventario, parMaterial As Integer, parOperacao As Integer, parQtde As String)
        ' Ending on cboOperacao makes the material field's Leave run. That is where an unknown
        ' material is refused, as the last test shows.
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.cboOperacao)
        ' The index chooses the operation; the general-inventory test uses 5 for its transfer.
        parTela.cboOperacao.SelectedIndex = parOperacao
        Programa.ProcessaEventos()
        ' Focus is set on the quantity field directly instead of relying on the combo's tab order.
        parTela.ActiveControl = parTela.txtqtdeMaterialOperacao
        Programa.ProcessaEventos()
        ' Ending on the grid makes the quantity field's Leave run. The zero-quantity and
        ' over-balance messages in the last test come from this step.
        Cadastros.Digita(parTela, parTela.txtqtdeMaterialOperacao, parQtde, parTela.trgInventarioMaterial)
    End Sub

    <Fact>
    Public Sub ClosingTheInventoryRecordsTheAdjustmentsOfTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  ' Each pair is a quantity and a unit cost: the first material
                                  ' starts with 10 at 2.5 and the second with 4 at 1.25.
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {4, 1.25D})
                                  Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  ' This code is reserved before the screen is used, so the
                                  ' Finally block can delete the inventory even if an assertion
                                  ' fails.
                                  Dim locInventario As Integer = Telas.Proximo("Inventario", "cdInventario")
                                  Try
                                      Using locMensagens As New Mensagens()
                                          ' Three more of the first found, one less of the second; closed today.
                                          Dim locTela = AbreInventario(locInventario, locAlmox)
                                          Acerto(locTela, locMaterial1, 1, "3")
                                          ' The entry is cleared between the two adjustments so
                                          ' the second material is typed into empty fields.
                                          locTela.cmdLimpa.PerformClick()
                                          Acerto(locTela, locMaterial2, 2, "1")
                                          locTela.SSTab.SelectedIndex = 2
                                          Programa.ProcessaEventos()
                                          Cadastros.Preenche(locTela, locTela.mskdtFinal, Today.ToString("dd/MM/yyyy"),
                                                             locTela.mskcdMotivo, CStr(locMotivo), locTela.txtobsAcerto)
                                          ' Typing the closing date and reason raised no message
                                          ' before Grava.
                                          Assert.Empty(locMensagens.Textos)
                                          Telas.Clica(locTela, "Grava")
                                          locTela.Close()
                                      End Using

                                      ' An entry adjustment (8) and an exit adjustment (9), each at the average cost.
                                      Assert.Equal({locMaterial1 & "|8|3|0|2.5", locMaterial2 & "|9|0|1|1.25"},
                                                   Cadastros.Linhas("SELECT cdMaterial, cdOperacao, qtdeEntrada, qtdeSaida, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao <> 0 ORDER BY nrLancamento", locAlmox))
                                      ' 10 + 3 = 13 units at 2.5 gives 32.5; 4 − 1 = 3 units at
                                      ' 1.25 gives 3.75. Adjustments leave the average cost
                                      ' unchanged.
                                      Assert.Equal({locMaterial1 & "|13|32.5|2.5", locMaterial2 & "|3|3.75|1.25"},
                                                   Cadastros.Saldos(locAlmox))
                                      ' A non-null dtFim shows that Grava closed the inventory.
                                      Assert.NotNull(Telas.Valor("SELECT dtFim FROM Inventario WHERE cdInventario = @p0", locInventario))
                                  Finally
                                      ' Removes the inventory row so a later run can reserve the
                                      ' next code without colliding with this one.
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Inventario WHERE cdInventario = @p0", locInventario)
                                  End Try
                              End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAGeneralInventoryTransfersBetweenStorerooms()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locOrigem As Integer = locCadastros.Almoxarifado()
                                  Dim locDestino As Integer = locCadastros.Almoxarifado()
                                  Dim locMaterial As Integer = locCadastros.Materiais(locOrigem, {10, 2.5D})(0)
                                  ' The destination holds none of the material, at an old cost.
                                  locCadastros.Saldo(locDestino, locMaterial, 0, 1D)
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  Dim locInventario As Integer = Telas.Proximo("Inventario", "cdInventario")
                                  ' The user may take the general inventory (storeroom 0).
                                  SULibrary.modSUSQL.supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, 0)", SULibrary.modSULIB.glbCdUsuario)
                                  Try
                                      Using locMensagens As New Mensagens()
                                          ' The general inventory (storeroom 0) moves three to the other storeroom; closed today.
                                          Dim locTela = AbreInventario(locInventario, 0)
                                          ' In the general inventory the storeroom of the line is
                                          ' typed per material, here the origin.
                                          Cadastros.Preenche(locTela, locTela.mskcdAlmox, CStr(locOrigem), locTela.mskcdMaterial, CStr(locMaterial), locTela.cboOperacao)
                                          ' Operation index 5 is the transfer, which later shows
                                          ' up as movement operations 5 (out) and 6 (in).
                                          locTela.cboOperacao.SelectedIndex = 5
                                          Programa.ProcessaEventos()
                                          ' Ending on the grid makes the quantity's Leave run
                                          ' after the destination storeroom is set.
                                          Cadastros.Preenche(locTela, locTela.mskcdAlmoxNovo, CStr(locDestino), locTela.txtqtdeMaterialOperacao, "3", locTela.trgInventarioMaterial)
                                          locTela.SSTab.SelectedIndex = 2
                                          Programa.ProcessaEventos()
                                          Cadastros.Preenche(locTela, locTela.mskdtFinal, Today.ToString("dd/MM/yyyy"),
                                                             locTela.mskcdMotivo, CStr(locMotivo), locTela.txtobsAcerto)
                                          ' Messages raised while typing are dropped, so the next
                                          ' assertion covers Grava only.
                                          locMensagens.Textos.Clear()
                                          Telas.Clica(locTela, "Grava")
                                          Assert.Empty(locMensagens.Textos)
                                          locTela.Close()
                                      End Using

                                      ' The count keeps one row a storeroom: the destination's own row takes the three.
                                      Assert.Equal({locOrigem & "|0|7|0", locOrigem & "|6|0|3", locDestino & "|0|3|0"},
                                                   Cadastros.Linhas("SELECT cdAlmoxarifado, cdOperacao, qtdeMaterial, qtdeOperacao FROM InventarioMaterial WHERE cdInventario = @p0 ORDER BY cdAlmoxarifado, cdOperacao", locInventario))
                                      ' Out of the origin (5) and into the destination (6) at the origin's cost, which the empty destination takes.
                                      Assert.Equal({locOrigem & "|5|0|3|3|2.5", locDestino & "|6|3|0|3|2.5"},
                                                   Cadastros.Linhas("SELECT cdAlmoxarifado, cdOperacao, qtdeEntrada, qtdeSaida, qtdeTransferida, vlCustoItem FROM Movimento WHERE cdMaterial = @p0 AND cdOperacao <> 0 ORDER BY nrLancamento", locMaterial))
                                      ' The origin keeps 10 − 3 = 7 at 2.5. The destination had 0
                                      ' at 1, so its average becomes (0 × 1 + 3 × 2.5) / 3 = 2.5.
                                      Assert.Equal({locOrigem & "|7|2.5", locDestino & "|3|2.5"},
                                                   Cadastros.Linhas("SELECT cdAlmoxarifado, sldQuantidade, vlCustoMedio FROM Saldo WHERE cdMaterial = @p0 ORDER BY cdAlmoxarifado", locMaterial))

                                      ' Its report names the transfer's destination storeroom (not the general inventory's GERAL).
                                      Using locMensagens As New Mensagens()
                                          ' The screen is opened afresh on the closed inventory,
                                          ' so the report reads what Grava stored.
                                          Dim locTela = DirectCast(Telas.Abre("mnuInventarioAlmoxarifado"), Torravo.CM.frmInventario)
                                          ' Leaving the code field for the storeroom field loads
                                          ' the existing inventory.
                                          Cadastros.Digita(locTela, locTela.mskcdInventario, CStr(locInventario), locTela.mskcdAlmoxarifado)
                                          Telas.Clica(locTela, "Imprime")
                                          ' The print options are set directly on the controls
                                          ' rather than typed.
                                          locTela.chkListar6.Value = 1
                                          locTela.msknrLivro.Text = "1"
                                          locTela.msknrPaginaInicial.Text = "1"
                                          locTela.cmdImprimeOK.PerformClick()
                                          ' Lets the report be produced before Impressos.Relatorio
                                          ' reads its lines.
                                          Programa.ProcessaEventos()
                                          Dim locLinhas = Impressos.Relatorio()
                                          locTela.Close()
                                          ' The destination's code and name must appear on some
                                          ' line of the report.
                                          Assert.Contains(locLinhas, Function(l) l.Contains(locDestino & " - Almoxarifado de teste"))
                                      End Using
                                  Finally
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Inventario WHERE cdInventario = @p0", locInventario)
                                      ' Removes the permission for storeroom 0 granted above, so
                                      ' other tests run without it.
                                      SULibrary.modSUSQL.supExecutaParametros("DELETE FROM PermissaoAlmoxarifado WHERE cdUsuario = @p0 AND cdAlmoxarifado = 0", SULibrary.modSULIB.glbCdUsuario)
                                  End Try
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownMaterialAZeroQuantityAndMoreThanTheBalance()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                  ' A balance of 4 at 1.25 is the ceiling that the quantity of 5
                                  ' below exceeds.
                                  locCadastros.Saldo(locAlmox, locMaterial, 4, 1.25D)
                                  Dim locInventario As Integer = Telas.Proximo("Inventario", "cdInventario")
                                  Using locMensagens As New Mensagens()
                                      Dim locTela = AbreInventario(locInventario, locAlmox)
                                      ' locMaterial + 1 is taken as a code that is not a
                                      ' registered consumption material. Only the first message is
                                      ' checked.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial + 1), locTela.mskcdLocalFisicoAtual)
                                      Assert.Equal("Material não cadastrado ou não é Material de Consumo.", locMensagens.Textos.First())

                                      locMensagens.Textos.Clear()
                                      ' A zero quantity for Acerto Baixar is refused when the
                                      ' quantity field is left.
                                      Acerto(locTela, locMaterial, 2, "0")
                                      Assert.Equal({"O campo ""Quantidade à Baixar:"" deve ser preenchido com um valor numérico diferente de zero."}, locMensagens.Textos)

                                      locMensagens.Textos.Clear()
                                      ' 5 is more than the 4 in balance, so this exit adjustment
                                      ' is refused.
                                      Cadastros.Digita(locTela, locTela.txtqtdeMaterialOperacao, "5", locTela.trgInventarioMaterial)
                                      Assert.Equal({"Quantidade não pode ser maior que a quantidade atual."}, locMensagens.Textos)
                                      locTela.Close()
                                  End Using
                                  ' Nothing was closed with Grava, so no inventory row exists and
                                  ' no cleanup is needed.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Inventario WHERE cdInventario = @p0", locInventario)))
                              End Sub)
    End Sub

End Class
