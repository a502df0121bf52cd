Imports Xunit

''' <summary>
''' Movimentações\Doação (frmDoacao, clrDoacao): a donation's invoice typed with its items enters
''' them into the storeroom (operation 7, the nota marked as a donation) at the value given, under
''' the storeroom's next receipt number (0 without the numbering).
''' </summary>
Public Class DoacaoTests

    ''' <summary>Opens the screen and types the donation's header: storeroom, date, donor, nota, series, CFOP, issue date.</summary>
    Private Shared Function AbreDoacao(parAlmox As Integer, parFornecedor As Integer, parCFOP As Integer) As Torravo.CM.frmDoacao
        Dim locTela = DirectCast(Telas.Abre("mnuDoacao"), Torravo.CM.frmDoacao)
        ' The storeroom is typed on its own first, moving on to the receipt number field; the rest
        ' of the header is then filled in a single pass.
        Cadastros.Digita(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskNrOrdem)
        ' Nota 55 and series 1 are fixed, so each call for the same storeroom and donor types the
        ' same nota. Estorna relies on this to bring back what Doa recorded, and
        ' RecordsTheDonationOfTwoMaterials takes a second donor to get a second nota.
        Cadastros.Preenche(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskcdFornecedor, CStr(parFornecedor),
                           locTela.msknrNota, "55", locTela.txtnrSerie, "1", locTela.mskcdCFOP, CStr(parCFOP),
                           locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial)
        Return locTela
    End Function

    ''' <summary>Types an item (material, quantity, unit value); leaving the value adds it to the grid.</summary>
    Private Shared Sub Item(parTela As Torravo.CM.frmDoacao, parMaterial As Integer, parQtde As String, parValor As String)
        ' Quantity and unit value are typed as text with a comma decimal. Ending on the average
        ' cost field is what takes focus off the value.
        Cadastros.Preenche(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtqtdeMaterial, parQtde, parTela.txtvlCustoUnitario, parValor,
                           parTela.txtvlCustoMedio)
    End Sub

    ''' <summary>Records, through the screen, the donation by parFornecedor of parMaterial1 4 × 3,00 and parMaterial2 2 × 5,00 (22,00); gives the screen's messages.</summary>
    Private Shared Function Doa(parAlmox As Integer, parFornecedor As Integer, parCFOP As Integer, parMaterial1 As Integer, parMaterial2 As Integer) As List(Of String)
        Using locMensagens As New Mensagens()
            Dim locTela = AbreDoacao(parAlmox, parFornecedor, parCFOP)
            Item(locTela, parMaterial1, "4", "3,00")
            Item(locTela, parMaterial2, "2", "5,00")
            ' The nota's total of 22,00 is the sum of the two items: 4 × 3,00 + 2 × 5,00 = 12,00 +
            ' 10,00.
            Cadastros.Digita(locTela, locTela.txtVlNota, "22,00", locTela.trgMaterial)
            ' Nothing is recorded until Grava is clicked, and the messages that click raises are
            ' what Doa returns.
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            Return locMensagens.Textos
        End Using
    End Function

    ''' <summary>Types the donation's nota again (the screen shows it) and reverses it, giving parJustificativa.</summary>
    Private Shared Sub Estorna(parAlmox As Integer, parFornecedor As Integer, parCFOP As Integer, parJustificativa As String)
        ' Messages raised while reversing are caught and dropped; the callers check the outcome in
        ' the tables instead.
        Using New Mensagens()
            Dim locTela = AbreDoacao(parAlmox, parFornecedor, parCFOP)
            ' The justification handed to DadosEstorno is in force only around the Estorna click.
            Using New DadosEstorno(parJustificativa)
                Telas.Clica(locTela, "Estorna")
            End Using
            locTela.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RecordsTheDonationOfTwoMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  ' The first material starts with 10 in stock worth 25,00
                                  ' (average 2,5), and the second starts with none, as the final
                                  ' balances bear out.
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                  Dim locCFOP As Integer = locCadastros.CFOP()
                                  ' Without receipt numbering (as shipped) the screen hides the number: the nota goes in under 0, without a word.
                                  Dim locDoador1 As Integer = locCadastros.Fornecedor()
                                  ' With the numbering parameter as it stands, the first donation
                                  ' raises no message at all.
                                  Assert.Empty(Doa(locAlmox, locDoador1, locCFOP, locMaterial1, locMaterial2))
                                  ' Turning receipt numbering on (-1) makes the next donation take
                                  ' the storeroom's first number, 1, and announce it.
                                  locCadastros.Parametro("inNrOrdemNotaRecebimento", -1)
                                  ' A new donor gives a new nota; with the same donor, nota 55
                                  ' series 1 would be the one already recorded.
                                  Dim locDoador2 As Integer = locCadastros.Fornecedor()
                                  Assert.Equal({"Nota de Compra gravação sob o número da Ordem de Recebimento 1."}, Doa(locAlmox, locDoador2, locCFOP, locMaterial1, locMaterial2))

                                  ' Both notas are marked as donations (inDoacao -1) with a total
                                  ' of 22, and ordering by nrOrdemNota puts the unnumbered one (0)
                                  ' first.
                                  Assert.Equal({locDoador1 & "|55|-1|0|22", locDoador2 & "|55|-1|1|22"},
                                               Cadastros.Linhas("SELECT cdFornecedor, nrNota, inDoacao, nrOrdemNota, vlTotalNota FROM NotaFiscal WHERE cdAlmoxarifado = @p0 ORDER BY nrOrdemNota", locAlmox))
                                  ' Each donation writes one operation 7 movement per item at its
                                  ' unit value, so each material appears twice.
                                  Assert.Equal({locMaterial1 & "|4|3", locMaterial1 & "|4|3", locMaterial2 & "|2|5", locMaterial2 & "|2|5"},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdeEntrada, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 7 ORDER BY cdMaterial", locAlmox))
                                  ' For the first material, 10 + 4 + 4 = 18 units and 25 + 12 + 12
                                  ' = 49,00 give an average of 49 / 18 = 2,7222. For the second, 2
                                  ' + 2 = 4 units and 10 + 10 = 20,00 give an average of 5.
                                  Assert.Equal({locMaterial1 & "|18|49|2.7222", locMaterial2 & "|4|20|5"},
                                               Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownCFOPOrMaterialAndAZeroQuantity()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                      Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                      ' CFOP 0 is passed to reach the unknown-operation message,
                                      ' which is raised while the header is still being typed.
                                      Dim locTela = AbreDoacao(locAlmox, locCadastros.Fornecedor(), 0)
                                      Assert.Equal("Operação não cadastrada.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' The real CFOP is typed over the bad one, and locMaterial +
                                      ' 1 is a code next to the one just created that the test
                                      ' expects the screen to reject.
                                      Cadastros.Preenche(locTela, locTela.mskcdCFOP, CStr(locCadastros.CFOP()),
                                                         locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial, CStr(locMaterial + 1),
                                                         locTela.txtqtdeMaterial)
                                      Assert.Equal("Material não cadastrado ou não é Material de Consumo.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' A material under lot control whose lot, brought in by this nota (55, series 1), has already left.
                                      Dim locLancamento = CInt(Telas.Valor("SELECT COALESCE(MAX(nrLancamento), 0) + 1 FROM Movimento"))
                                      ' Lot control is switched on only for this check and
                                      ' switched off again further down.
                                      Telas.Executa("UPDATE Produto SET inControleVencimento = -1 WHERE cdMaterial = @p0", locMaterial)
                                      ' One row brings the material in on nota 55 series 1
                                      ' (operation 7), and the next row, numbered one higher,
                                      ' takes it out (operation 1). Both carry lot L1 in the next
                                      ' statement, so the lot this nota brought has already left.
                                      Telas.Executa("INSERT INTO Movimento (nrLancamento, cdAlmoxarifado, cdMaterial, cdOperacao, nrDocumento, nrSerie) VALUES (@p0, @p1, @p2, 7, '55', '1'), (@p0 + 1, @p1, @p2, 1, '1', ' ')", locLancamento, locAlmox, locMaterial)
                                      Telas.Executa("INSERT INTO MovimentoVencimento (nrLancamento, cdAlmoxarifado, cdMaterial, nrLote) VALUES (@p0, @p1, @p2, 'L1'), (@p0 + 1, @p1, @p2, 'L1')", locLancamento, locAlmox, locMaterial)
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdeMaterial)
                                      Assert.Equal("Material controla vencimento, não pode ser alterado.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' With lot control off, the same material passes and the
                                      ' quantity check can be reached.
                                      Telas.Executa("UPDATE Produto SET inControleVencimento = 0 WHERE cdMaterial = @p0", locMaterial)
                                      ' A quantity of 0 is refused as soon as the field is left.
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdeMaterial, "0", locTela.txtvlCustoUnitario)
                                      Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' No item ever reached the grid, so recording is refused;
                                      ' the message checked is the last one the click raised.
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Equal("Informe pelo menos um material.", locMensagens.Textos.Last())
                                      locTela.Close()
                                      ' None of the refusals left a nota in this storeroom.
                                      Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub EachReversalOfANotaGivenAgainKeepsItsOwnReason()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  Dim locCFOP As Integer = locCadastros.CFOP()
                                  Dim locDoador As Integer = locCadastros.Fornecedor()
                                  ' The nota is given, reversed, given again as before and reversed again.
                                  Doa(locAlmox, locDoador, locCFOP, locMateriais(0), locMateriais(1))
                                  Estorna(locAlmox, locDoador, locCFOP, "Primeiro estorno")
                                  Doa(locAlmox, locDoador, locCFOP, locMateriais(0), locMateriais(1))
                                  Estorna(locAlmox, locDoador, locCFOP, "Segundo estorno")

                                  ' Ordering by the justification text puts Primeiro before
                                  ' Segundo, and each reversal's archived movements keep the text
                                  ' given for that reversal.
                                  Assert.Equal({locMateriais(0) & "|Primeiro estorno", locMateriais(1) & "|Primeiro estorno", locMateriais(0) & "|Segundo estorno", locMateriais(1) & "|Segundo estorno"},
                                               Cadastros.Linhas("SELECT cdMaterial, dsJustificativaEstorno FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0 AND cdOperacao = 7 ORDER BY dsJustificativaEstorno, cdMaterial", locAlmox))
                                  ' Each reversal removes the nota, so none is left after the
                                  ' second one.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdAlmoxarifado = @p0", locAlmox)))
                              End Sub)
    End Sub

    <Fact>
    Public Sub ValuesEachMaterialsPlaceAtItsNewBalance()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  ' The first already has 10 (25,00) at its place: 14 at the new average cost 2,6429; the second's place starts with what comes.
                                  Assert.Empty(Doa(locAlmox, locCadastros.Fornecedor(), locCadastros.CFOP(), locMateriais(0), locMateriais(1)))
                                  ' Place balances: the first material has 10 + 4 = 14 units and
                                  ' 25,00 + 12,00 = 37,00 (37 / 14 = 2,6429); the second has 2
                                  ' units and 2 × 5,00 = 10,00.
                                  Assert.Equal({locMateriais(0) & "|14|37", locMateriais(1) & "|2|10"},
                                               Cadastros.Linhas("SELECT cdMaterial, sldQuantidade, sldValor FROM SaldoLocalFisico WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", locAlmox))
                              End Sub)
    End Sub

End Class
