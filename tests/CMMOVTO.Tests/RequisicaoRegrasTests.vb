Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules of Requisição de Materiais de Consumo (frmRequisicao, clrRequisicao): immediate
''' delivery of a pending requisition, the refusals of an item (unknown material, another órgão's
''' exclusive material, a zero quantity, more than the balance) and the consumption quotas.
''' </summary>
Public Class RequisicaoRegrasTests

    ''' <summary>
    ''' With pending requisitions, Entrega Imediata records the requisition and its delivery at
    ''' once: a receipt, the requisition's movements (requested, nothing delivered) and the
    ''' delivery's (delivered, out of the balance).
    ''' </summary>
    <Fact>
    Public Sub DeliversAPendingRequisitionAtOnce()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  ' Two materials, each with a balance of 10 at unit cost 2.5 (25
                                  ' in value). These are the starting figures for the balances
                                  ' asserted at the end.
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10D, 2.5D}, {10D, 2.5D})
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locProjeto As Integer = locCadastros.Projeto()
                                  ' Both parameters are switched on: with pending requisitions the
                                  ' screen offers Entrega Imediata, which records the delivery
                                  ' together with the requisition.
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  locCadastros.Parametro("inEntregaImediata", -1)
                                  Dim locRequisicao As String
                                  ' Mensagens gathers the texts the screen shows into Textos, and
                                  ' is given DialogResult.No as its answer.
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      ' The final True ticks Entrega Imediata before the storeroom
                                      ' is typed, and no requisition number is typed.
                                      Dim locTela As Torravo.CM.frmRequisicao = RequisicaoTests.AbreRequisicao(False, locAlmox, locOrgao, locProjeto, True)
                                      ' Item i is requested with quantity 3 + i, so 3 of the first
                                      ' material and 4 of the second. Focus goes back to the
                                      ' material field for the next item.
                                      For i As Integer = 0 To 1
                                          Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMateriais(i)), locTela.txtqtdePedida, CStr(3 + i),
                                                             locTela.mskcdMaterial)
                                      Next
                                      Telas.Clica(locTela, "Grava")
                                      locTela.Close()
                                      ' Single fails unless exactly one message was shown, so any
                                      ' extra warning fails the test.
                                      Dim locTexto As String = locMensagens.Textos.Single()
                                      Assert.Matches("^Requisição cadastrada sob número \S+\. Recibo de entrega gravado sob número \S+\.$", locTexto)
                                      ' Split on spaces, the fifth word (index 4) is the
                                      ' requisition number followed by the sentence's dot, which
                                      ' TrimEnd removes.
                                      locRequisicao = locTexto.Split(" "c)(4).TrimEnd("."c)
                                  End Using

                                  ' The delivery's receipt is looked up by storeroom and
                                  ' requisition, so the expected movement rows can name it.
                                  Dim locRecibo As String = CStr(Telas.Valor("SELECT nrRecibo FROM Recibo WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", locAlmox, locRequisicao))
                                  ' Each material has two operation-1 rows in nrLancamento order.
                                  ' The first is the requisition's: 3 requested, nothing
                                  ' delivered, a receipt blanked by the CASE because qtdeFornecida
                                  ' is 0, and balance 10. The second is the delivery's: 3
                                  ' delivered and out, balance 10 - 3 = 7 (4 and 10 - 4 = 6 for
                                  ' the second material).
                                  Assert.Equal({locMateriais(0) & "||3|0|0|10", locMateriais(0) & "|" & locRecibo & "|0|3|3|7",
                                                locMateriais(1) & "||4|0|0|10", locMateriais(1) & "|" & locRecibo & "|0|4|4|6"},
                                               Cadastros.Linhas("SELECT cdMaterial, CASE WHEN qtdeFornecida = 0 THEN '' ELSE nrRecibo END, qtdeRequisitada, qtdeFornecida, qtdeSaida, sldQuantidade FROM Movimento" &
                                                                " WHERE cdAlmoxarifado = @p0 AND cdOperacao = 1 AND nrDocumento = @p1 ORDER BY cdMaterial, nrLancamento", locAlmox, locRequisicao))
                                  ' Balances after the delivery: 7 x 2.5 = 17.5 and 6 x 2.5 = 15,
                                  ' with the unit cost unchanged.
                                  Assert.Equal({locMateriais(0) & "|7|17.5|2.5", locMateriais(1) & "|6|15|2.5"}, Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownOrExclusiveMaterialAZeroQuantityAndMoreThanTheBalance()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  ' Both materials share one unit and get the same balance of 10
                                  ' at 2.5. Only the second is tied to another órgão below.
                                  Dim locMaterial As Integer = locCadastros.Material(locUnidade)
                                  Dim locExclusivo As Integer = locCadastros.Material(locUnidade)
                                  locCadastros.Saldo(locAlmox, locMaterial, 10D, 2.5D)
                                  locCadastros.Saldo(locAlmox, locExclusivo, 10D, 2.5D)
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  ' The second material is exclusive to another órgão (ProdutoOrgao).
                                  SULibrary.modSUSQL.supExecutaParametros("INSERT INTO ProdutoOrgao (cdMaterial, cdLocalReduzido) VALUES (@p0, @p1)", locExclusivo, locCadastros.Orgao())
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela As Torravo.CM.frmRequisicao = RequisicaoTests.AbreRequisicao(False, locAlmox, locOrgao, locCadastros.Projeto())
                                      ' locRecusa clears the collected messages and types the
                                      ' value. It then moves to the next field (the quantity after
                                      ' a material, the material after a quantity) and returns the
                                      ' single message that move produced. It fails if there were
                                      ' none or several.
                                      Dim locRecusa = Function(parCampo As Control, parTexto As String) As String
                                                          locMensagens.Textos.Clear()
                                                          Cadastros.Digita(locTela, parCampo, parTexto, If(parCampo Is locTela.mskcdMaterial, CType(locTela.txtqtdePedida, Control), locTela.mskcdMaterial))
                                                          Return locMensagens.Textos.Single()
                                                      End Function
                                      ' The code right after the last material created is taken as
                                      ' one no material has.
                                      Assert.Equal("Material não cadastrado.", locRecusa(locTela.mskcdMaterial, CStr(locExclusivo + 1)))
                                      Assert.Equal("Material é exclusivo e não pode ser requisitado por este órgão.", locRecusa(locTela.mskcdMaterial, CStr(locExclusivo)))
                                      ' A valid material has to be in the field before the
                                      ' quantity checks can be reached.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdePedida)
                                      Assert.Equal("O campo ""Quantidade Pedida:"" deve ser preenchido com um valor numérico diferente de zero.", locRecusa(locTela.txtqtdePedida, "0"))
                                      ' 11 is one more than the balance of 10.
                                      Assert.Equal("Não há saldo suficiente para a entrega.", locRecusa(locTela.txtqtdePedida, "11"))
                                      ' None of the refused entries reached the item grid.
                                      Assert.Equal(0, locTela.trgMaterial.Rows)
                                      locTela.Close()
                                  End Using
                                  ' The screen was closed without recording, so the storeroom has
                                  ' no requisition.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Requisicao WHERE cdAlmoxarifado = @p0", locAlmox)))
                                  ' Nothing left the storeroom.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao <> 0", locAlmox)))
                                  ' Both balances are still the 10 they were given.
                                  Assert.Equal({"10", "10"}, Cadastros.Linhas("SELECT sldQuantidade FROM Saldo WHERE cdAlmoxarifado = @p0", locAlmox))
                              End Sub)
    End Sub

    ''' <summary>
    ''' A material's consumption quota of the órgão for the month (CotasConsumo): a requisition
    ''' takes its quantity, one asking more than is left is refused with the quota's figures, and
    ''' Alteração de Requisição Pendente gives back what is no longer pending.
    ''' </summary>
    <Fact>
    Public Sub AQuotaTakesARequisitionRefusesMoreThanIsLeftAndGetsBackWhatIsNoLongerPending()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locMaterial As Integer = locCadastros.Material(locCadastros.Unidade())
                                  locCadastros.Saldo(locAlmox, locMaterial, 10D, 2.5D)
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locProjeto As Integer = locCadastros.Projeto()
                                  ' The órgão gets a quota of 5 of the material for the current
                                  ' month and year, with nothing consumed yet.
                                  SULibrary.modSUSQL.supExecutaParametros("INSERT INTO CotasConsumo (cdLocalReduzido, nrMes, nrAno, cdMaterial, qtCota, qtConsumido) VALUES (@p0, @p1, @p2, @p3, 5, 0)",
                                                                          locOrgao, Today.Month, Today.Year, locMaterial)
                                  ' With pending requisitions on, the requisition is recorded
                                  ' without delivery, yet it still takes its quantity from the
                                  ' quota.
                                  locCadastros.Parametro("inRequisicaoPendente", -1)
                                  RequisicaoTests.DigitaRequisicao(False, locAlmox, locOrgao, locProjeto, {locMaterial}, {3})
                                  ' locConsumido re-reads qtConsumido on each call, so each assert
                                  ' sees the database after the step before it.
                                  Dim locConsumido = Function() CDec(Telas.Valor("SELECT qtConsumido FROM CotasConsumo WHERE cdMaterial = @p0", locMaterial))
                                  Assert.Equal(3D, locConsumido())

                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela As Torravo.CM.frmRequisicao = RequisicaoTests.AbreRequisicao(False, locAlmox, locOrgao, locProjeto)
                                      ' A second request of 3 exceeds what is left. The message
                                      ' shows Cota 5, Consumido 3, Saldo 5 - 3 = 2 and Pedido 3.
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdePedida, "3", locTela.mskcdMaterial)
                                      Assert.Equal("Cota de consumo do material " & locMaterial & " - Material de teste " & locMaterial & " para o órgão " & locOrgao & " - Órgão de teste excedida no mês " & Today.ToString("MM") & "." & vbCrLf &
                                                   "Cota: 5   Consumido: 3   Saldo: 2   Pedido: 3", locMensagens.Textos.Single())
                                      locTela.Close()
                                  End Using

                                  Using locMensagens As New Mensagens()
                                      ' In Alteração de Requisição Pendente, cell (1, 6) of the
                                      ' items grid is set to 1. The final assert expects
                                      ' consumption to fall from 3 to 1, so the 2 no longer
                                      ' pending go back to the quota.
                                      Dim locTela = AlteracaoRequisicaoPendenteTests.AbreItens(locAlmox)
                                      Telas.DigitaCelula(Telas.Grade(locTela, "trgItensRequisicao"), 1, 6, "1")
                                      ' The button is clicked directly, and events are processed
                                      ' so the recording finishes before the screen closes.
                                      locTela.cmdGrava.PerformClick()
                                      Programa.ProcessaEventos()
                                      locTela.Close()
                                      ' Giving back the quota must show no message at all.
                                      Assert.Empty(locMensagens.Textos)
                                  End Using
                                  Assert.Equal(1D, locConsumido())
                              End Sub)
    End Sub

End Class
