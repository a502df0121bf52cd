Imports Xunit

''' <summary>
''' Movimentações\Nota de Compra (frmNota, clrNota): a supplier's invoice typed with its items enters
''' them into the storeroom (operation 7) at their cost, under the next receipt number of the
''' storeroom (the numbering Parâmetros Gerais turns on; 0 without it); its reversal takes them out again.
''' </summary>
Public Class NotaCompraTests

    ''' <summary>Opens the screen and types the invoice's header: storeroom, movement date, supplier, number, series, issue date.</summary>
    Friend Shared Function AbreNota(parAlmox As Integer, parFornecedor As Integer, parNrNota As String) As Torravo.CM.frmNota
        Dim locTela = DirectCast(Telas.Abre("mnuDigNota"), Torravo.CM.frmNota)
        ' The header goes in three calls, each ending on the control typing moves to: mskNrOrdem,
        ' mskNrNFe and chkConferenciaNota.
        Cadastros.Digita(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskNrOrdem)
        Cadastros.Digita(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskNrNFe)
        ' The series is always 1 and the issue date today; only supplier and number vary between
        ' calls.
        Cadastros.Preenche(locTela, locTela.mskcdFornecedor, CStr(parFornecedor), locTela.msknrNota, parNrNota, locTela.txtnrSerie, "1",
                           locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.chkConferenciaNota)
        Return locTela
    End Function

    ''' <summary>Types an item (material, quantity, unit price) and leaves its last field, which adds it to the grid.</summary>
    Friend Shared Sub Item(parTela As Torravo.CM.frmNota, parMaterial As Integer, parQtde As String, parPreco As String)
        ' Material first, ending on mskcdFabricante, then quantity and price ending on txtPerIPI;
        ' the manufacturer and IPI fields are left untyped.
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.mskcdFabricante)
        Cadastros.Preenche(parTela, parTela.txtqtdeMaterial, parQtde, parTela.txtvlPrecoUnitario, parPreco, parTela.txtPerIPI)
        ' Focus goes to chkinDesconto and then to chkFoco, with pending events processed after
        ' each move, so the item fields' leave events run before the caller types the next item or
        ' clicks Grava.
        parTela.ActiveControl = parTela.chkinDesconto
        Programa.ProcessaEventos()
        parTela.ActiveControl = parTela.chkFoco
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>
    ''' Records, through the screen, the invoice parNrNota of two items: parMaterial1 4 × 3,00 and
    ''' parMaterial2 2 × 5,00 (total 22,00), with the receipt numbering turned on unless parSemOrdem
    ''' (then as shipped). Gives the screen's messages.
    ''' </summary>
    Friend Shared Function GravaNota(parCadastros As Cadastros, parAlmox As Integer, parFornecedor As Integer, parNrNota As String, parMaterial1 As Integer, parMaterial2 As Integer,
                                     Optional parSemOrdem As Boolean = False) As List(Of String)
        ' -1 turns the receipt numbering on; only when parSemOrdem is False is the setting
        ' changed, otherwise it is left as it is.
        If Not parSemOrdem Then parCadastros.Parametro("inNrOrdemNotaRecebimento", -1)
        Using locMensagens As New Mensagens()
            Dim locTela = AbreNota(parAlmox, parFornecedor, parNrNota)
            ' 4 × 3,00 = 12,00 and 2 × 5,00 = 10,00, the 22 later read back as vlTotalNota.
            Item(locTela, parMaterial1, "4", "3,00")
            Item(locTela, parMaterial2, "2", "5,00")
            Telas.Clica(locTela, "Grava")
            locTela.Close()
            ' Textos is returned from inside the Using, after the screen is closed.
            Return locMensagens.Textos
        End Using
    End Function

    <Fact>
    Public Sub RecordsTheEntryOfTwoMaterialsAndTheirAverageCost()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  ' The first material opens with 10 units at 2,50, worth 25; the
                                  ' second is given no opening balance.
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                  Dim locFornecedor As Integer = locCadastros.Fornecedor()

                                  ' Without receipt numbering (as shipped) the nota goes in under number 0.
                                  Assert.Equal({"Nota fiscal gravada sob número de ordem 0."}, GravaNota(locCadastros, locAlmox, locFornecedor, "122", locMaterial1, locMaterial2, True))
                                  ' With numbering now on, this nota takes receipt number 1, while
                                  ' the first stays at 0.
                                  Assert.Equal({"Nota fiscal gravada sob número de ordem 1."}, GravaNota(locCadastros, locAlmox, locFornecedor, "123", locMaterial1, locMaterial2))

                                  ' Both notas are recorded with the same total of 22.
                                  Assert.Equal({"122|0|22", "123|1|22"}, Cadastros.Linhas("SELECT nrNota, nrOrdemNota, vlTotalNota FROM NotaFiscal WHERE cdAlmoxarifado = @p0 ORDER BY nrNota", locAlmox))
                                  ' Operation 7 rows: one per item per nota, four in all, each at
                                  ' its unit cost, ordered by material only.
                                  Assert.Equal({locMaterial1 & "|4|3", locMaterial1 & "|4|3", locMaterial2 & "|2|5", locMaterial2 & "|2|5"},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdeEntrada, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 7 ORDER BY cdMaterial", locAlmox))
                                  ' The first material's average cost takes in the purchases: (25 + 12 + 12) / 18.
                                  Assert.Equal({locMaterial1 & "|18|49|2.7222", locMaterial2 & "|4|20|5"},
                                               Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownSupplierOrMaterialAndAZeroQuantityAndReversesANota()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                  Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                  ' Nota 123 is recorded first, with numbering on, so it can be
                                  ' opened again and reversed below.
                                  GravaNota(locCadastros, locAlmox, locFornecedor, "123", locMaterial1, locMaterial2)

                                  Using locMensagens As New Mensagens()
                                      ' locFornecedor + 1 has no supplier; the refusal comes while
                                      ' the header is typed, and the screen is closed without
                                      ' items.
                                      AbreNota(locAlmox, locFornecedor + 1, "124").Close()
                                      Assert.Equal("Fornecedor não cadastrado.", locMensagens.Textos.First())

                                      locMensagens.Textos.Clear()
                                      Dim locTela = AbreNota(locAlmox, locFornecedor, "124")
                                      ' locMaterial2 + 1 has no material; only the first message
                                      ' is checked.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial2 + 1), locTela.mskcdFabricante)
                                      Assert.Equal("Material não cadastrado ou não é Material de Consumo.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial1), locTela.mskcdFabricante)
                                      ' A zero quantity is refused on leaving the quantity field.
                                      Cadastros.Digita(locTela, locTela.txtqtdeMaterial, "0", locTela.txtvlPrecoUnitario)
                                      Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", locMensagens.Textos.First())
                                      locTela.Close()

                                      ' The nota typed again is shown; its reversal takes out what it brought in.
                                      locMensagens.Textos.Clear()
                                      ' Typing number 123 for this supplier again finds the
                                      ' recorded nota and asks to show it.
                                      locTela = AbreNota(locAlmox, locFornecedor, "123")
                                      Assert.Equal({"Nota já digitada para este fornecedor. Deseja Visualizar?"}, locMensagens.Textos)
                                      ' DadosEstorno is in scope only around the Estorna click,
                                      ' giving the reversal the text "Estorno de teste".
                                      Using New DadosEstorno("Estorno de teste")
                                          Telas.Clica(locTela, "Estorna")
                                      End Using
                                      locTela.Close()
                                  End Using
                                  ' The reversed nota no longer appears in NotaFiscal for this
                                  ' storeroom.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  ' The reversed entries sit in MovimentoEstorno with operation 7
                                  ' and their quantities 4 and 2.
                                  Assert.Equal({locMaterial1 & "|7|4", locMaterial2 & "|7|2"}, Cadastros.Linhas("SELECT cdMaterial, cdOperacao, qtdeEntrada FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0 ORDER BY cdMaterial", locAlmox))
                                  ' Balances return to the opening ones: 10 units worth 25 at 2,5
                                  ' for the first material, and zero for the second, which had
                                  ' none.
                                  Assert.Equal({locMaterial1 & "|10|25|2.5", locMaterial2 & "|0|0|0"},
                                               Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnOrderAlreadyReceivedWholeAfterAnotherOrder()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMaterial As Integer = locCadastros.Materiais(locAlmox, {10, 2.5D})(0)
                                  Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                  ' Two orders of 3 units; nota 123, typed against the second, receives it whole.
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  ' Both orders are for the same storeroom, órgão and material;
                                  ' their numbers are typed as text into txtnrPedido.
                                  Dim locPedidos = {PedidoTests.GravaPedido(locAlmox, locOrgao, {locMaterial}), PedidoTests.GravaPedido(locAlmox, locOrgao, {locMaterial})}
                                  Using locMensagens As New Mensagens()
                                      Dim locNota = AbreNota(locAlmox, locFornecedor, "123")
                                      ' The second order's number, with typing ending on
                                      ' chkCarregaItens.
                                      Cadastros.Digita(locNota, locNota.txtnrPedido, locPedidos(1), locNota.chkCarregaItens)
                                      ' Leaving the emptied number for the items' tab brings in the order's item (3 at 0,00); its price is typed.
                                      Cadastros.Digita(locNota, locNota.txtnrPedido, "", locNota.chkCarregaItens)
                                      ' Quantity 3 matches the order's 3, which is what receives
                                      ' it whole.
                                      Item(locNota, locMaterial, "3", "2,50")
                                      Telas.Clica(locNota, "Grava")
                                      locNota.Close()
                                      ' Last, since other messages may come before Grava; no
                                      ' numbering was turned on here, so the nota takes 0.
                                      Assert.Equal("Nota fiscal gravada sob número de ordem 0.", locMensagens.Textos.Last())
                                  End Using
                                  ' 3 ordered and 3 received.
                                  Assert.Equal({"3|3"}, Cadastros.Linhas("SELECT qtdePedida, qtdeRecebida FROM ItemPedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1", locAlmox, locPedidos(1)))

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = AbreNota(locAlmox, locFornecedor, "124")
                                      ' The first order, not yet received, goes in; then the
                                      ' second, already received whole, is typed.
                                      Cadastros.Digita(locTela, locTela.txtnrPedido, locPedidos(0), locTela.chkCarregaItens)
                                      Cadastros.Digita(locTela, locTela.txtnrPedido, locPedidos(1), locTela.chkCarregaItens)
                                      ' Read before Close: the refused order adds no row, leaving
                                      ' 1.
                                      Dim locLinhas As Integer = locTela.trgPedido.Rows
                                      locTela.Close()
                                      ' The whole list is this one refusal, so the first order
                                      ' raised none.
                                      Assert.Equal({"Pedido já atendido. Não pode ser reutilizado."}, locMensagens.Textos)
                                      Assert.Equal(1, locLinhas)
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>
    ''' Answers the lots' dialog (frmMaterialVencimento, shown modal for a material under lot control
    ''' without place control) that parAbre opens: the lot, its validity and quantity typed, and Grava
    ''' pressed from the keyboard (the mouse would leave the emptied lot field first, which an exit
    ''' refuses with "Lote não cadastrado para este material.").
    ''' </summary>
    Private Shared Sub Lote(parAbre As Action, parLote As String, parValidade As Date, parQtde As String)
        ' NaTelaModal runs parAbre, which opens frmMaterialVencimento modally, and hands the
        ' dialog to the handler to fill and record.
        Programa.NaTelaModal(Of Torravo.CM.frmMaterialVencimento)(parAbre,
                                                                  Sub(locDialogo)
                                                                      ' Lot, validity and quantity are typed in order, and
                                                                      ' the trailing mskLote puts the typing back on the
                                                                      ' lot field before Grava.
                                                                      Cadastros.Preenche(locDialogo, locDialogo.mskLote, parLote, locDialogo.mskdtValidade, parValidade.ToString("dd/MM/yyyy"),
                                                                                         locDialogo.txtqtdeMaterial, parQtde, locDialogo.mskLote)
                                                                      ' The button is clicked on the dialog's own button
                                                                      ' bar rather than through Telas.Clica.
                                                                      locDialogo.sbbButtonBar.Buttons("Grava").PerformClick()
                                                                  End Sub)
    End Sub

    <Fact>
    Public Sub RefusesToChangeAnItemWhoseLotARequisitionTookOut()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                  ' The first material is under lot control (its opening balance in lot L0); nota 123
                                  ' brings in its 4 units as lot L1, and a requisition takes 1 of L1 out.
                                  locCadastros.Lote(locAlmox, locMateriais(0), "L0", Today.AddYears(2), 10)
                                  Using locMensagens As New Mensagens()
                                      Dim locNota = AbreNota(locAlmox, locFornecedor, "123")
                                      ' The first material's item raises the lot dialog, answered
                                      ' with lot L1, one year of validity and all 4 units.
                                      Lote(Sub() Item(locNota, locMateriais(0), "4", "3,00"), "L1", Today.AddYears(1), "4")
                                      ' The second material has no lot, so its item goes in
                                      ' without the dialog.
                                      Item(locNota, locMateriais(1), "2", "5,00")
                                      Telas.Clica(locNota, "Grava")
                                      locNota.Close()
                                      ' The only message is the receipt number, 0 since numbering
                                      ' was not turned on.
                                      Assert.Equal({"Nota fiscal gravada sob número de ordem 0."}, locMensagens.Textos)
                                  End Using
                                  ' A requisition of 1 unit of the first material, whose lot
                                  ' dialog is answered with L1, the lot the nota brought in.
                                  Lote(Sub() RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), {locMateriais(0)}, {1}), "L1", Today.AddYears(1), "1")
                                  ' L0 keeps its 10; L1 had 4 and lost 1, leaving 3.
                                  Assert.Equal({"L0|10", "L1|3"}, Cadastros.Linhas("SELECT nrLote, sldQuantidade FROM MaterialVencimento WHERE cdAlmoxarifado = @p0 AND cdMaterial = @p1 ORDER BY nrLote", locAlmox, locMateriais(0)))

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = AbreNota(locAlmox, locFornecedor, "123")
                                      ' Typing the material whose lot a requisition took from is
                                      ' refused.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMateriais(0)), locTela.mskcdFabricante)
                                      locTela.Close()
                                      ' Both messages in order: the question on opening nota 123,
                                      ' then the refusal.
                                      Assert.Equal({"Nota já digitada para este fornecedor. Deseja Visualizar?", "Material controla vencimento, não pode ser Alterado."}, locMensagens.Textos)
                                  End Using
                              End Sub)
    End Sub

End Class
