Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules the exits of the storeroom rest on (the requisition's refusals: RequisicaoRegrasTests):
''' the delivery refuses an unknown requisition, more than the balance and more than was requested; a
''' delivery takes its quantity out of the balance at the average cost and its return (Devolução da
''' Entrega, by the receipt) puts it back at that cost.
''' </summary>
Public Class SaidaRegrasTests

    <Fact>
    Public Sub EntregaRefusesAnUnknownRequisitionMoreThanTheBalanceAndMoreThanRequested()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                  locCadastros.Saldo(locAlmox, locMaterial, 10D, 2.5D)
                                  ' With pending requisitions, a requisition of 12 is recorded
                                  ' without a delivery even though the balance is only 10.
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  ' A pending requisition may ask for more than there is.
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), {locMaterial}, {12})
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela = DirectCast(Telas.Abre("mnuEntrega"), Torravo.CM.frmEntregaMaterial)
                                      ' Requisition 9999 of the current year is taken as absent.
                                      ' Leaving its field gives the first of the three expected
                                      ' messages.
                                      Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox),
                                                         locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                                                         locTela.txtnrRequisicao, "9999/" & Today.Year, locTela.txtnrRecibo)
                                      Assert.Equal({"Requisição não cadastrada."}, locMensagens.Textos)
                                      ' Now the real requisition with a blank receipt number,
                                      ' today's issue date and 11 delivered, which is above the
                                      ' balance of 10.
                                      Cadastros.Preenche(locTela, locTela.txtnrRequisicao, locRequisicao, locTela.txtnrRecibo, "",
                                                         locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMaterial, CStr(locMaterial),
                                                         locTela.txtqtdeFornecida, "11", locTela.chkZerarSaldoRemanescente)
                                      Assert.Equal("Não há saldo suficiente.", locMensagens.Textos.Last())
                                      ' 13 is above both the balance of 10 and the 12 requested.
                                      ' The message expected is the one about the requested
                                      ' quantity.
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdeFornecida, "13",
                                                         locTela.chkZerarSaldoRemanescente)
                                      Assert.Equal("Quantidade fornecida não pode ser maior que a quantidade requisitada.", locMensagens.Textos.Last())
                                      ' Exactly three messages: one for each refusal and nothing
                                      ' else.
                                      Assert.Equal(3, locMensagens.Textos.Count)
                                      locTela.Close()
                                  End Using
                                  ' No receipt was recorded for the storeroom, and the balance
                                  ' keeps its 10.
                                  Assert.Equal("0", CStr(Telas.Valor("SELECT COUNT(*) FROM Recibo WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  Assert.Equal("10", Cadastros.Linhas("SELECT sldQuantidade FROM Saldo WHERE cdAlmoxarifado = @p0", locAlmox).Single())
                              End Sub)
    End Sub

    <Fact>
    Public Sub ADeliveryAndItsReturnMoveTheBalanceAtTheAverageCost()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMateriais = {locCadastros.Material(locUnidade), locCadastros.Material(locUnidade)}
                                  ' The first material has 10 at 2.5 (25 in value), and the second
                                  ' has 8 at 1.25 (10 in value).
                                  locCadastros.Saldo(locAlmox, locMateriais(0), 10D, 2.5D)
                                  locCadastros.Saldo(locAlmox, locMateriais(1), 8D, 1.25D)
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  ' The requisition of 4 and 6 stays pending so that the delivery
                                  ' helper below makes the exit.
                                  Dim locRequisicao As String = RequisicaoTests.DigitaRequisicao(False, locAlmox, locCadastros.Orgao(), locCadastros.Projeto(), locMateriais, {4, 6})
                                  Dim locSaldos As Func(Of List(Of String)) = Function() Cadastros.Saldos(locAlmox)

                                  ' The exit: 4 x 2,50 and 6 x 1,25 leave.
                                  EntregaMaterialTests.Entrega(False, locAlmox, locRequisicao, locMateriais, {4, 6})
                                  ' 10 - 4 = 6 at 2.5 gives 15, and 8 - 6 = 2 at 1.25 gives 2.5.
                                  ' The unit costs are unchanged.
                                  Assert.Equal({locMateriais(0) & "|6|15|2.5", locMateriais(1) & "|2|2.5|1.25"}, locSaldos())
                                  ' The return, by the receipt: 1 and 5 come back at the cost they left with.
                                  Dim locRecibo As String = CStr(Telas.Valor("SELECT nrRecibo FROM Recibo WHERE cdAlmoxarifado = @p0", locAlmox))
                                  ' Devolve returns the messages shown, and exactly one must name
                                  ' the devolution recorded.
                                  Assert.Matches("^Devolução número \S+ gravada\.$", DevolucaoRequisicaoTests.Devolve(locAlmox, locCadastros.Motivo(), locRecibo, locMateriais, {1, 5}).Single())
                                  ' 6 + 1 = 7 at 2.5 gives 17.5, and 2 + 5 = 7 at 1.25 gives 8.75,
                                  ' so the return comes back at the cost the goods left with.
                                  Assert.Equal({locMateriais(0) & "|7|17.5|2.5", locMateriais(1) & "|7|8.75|1.25"}, locSaldos())
                                  ' The return's movements are operation 3, with 1 and 5 entering,
                                  ' each linked to the delivery's receipt.
                                  Assert.Equal({locMateriais(0) & "|1|" & locRecibo, locMateriais(1) & "|5|" & locRecibo},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdeEntrada, nrRecibo FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 3 ORDER BY cdMaterial", locAlmox))
                              End Sub)
    End Sub

End Class
