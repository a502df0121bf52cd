Imports Xunit

''' <summary>
''' Movimentações\Devolução da Nota de Compra (frmDevolucaoNota, clrDevolucaoNota): what a nota
''' recorded in the Nota de Compra screen brought in goes back to the supplier (operation 4) under
''' the next return number, valued at the average cost; its reversal brings it back.
''' </summary>
Public Class DevolucaoNotaTests

    ''' <summary>Opens the screen and types the return's header: storeroom, date, supplier, reason.</summary>
    Private Shared Function AbreDevolucao(parAlmox As Integer, parFornecedor As Integer, parMotivo As Integer) As Torravo.CM.frmDevolucaoNota
        Dim locTela = DirectCast(Telas.Abre("mnuDevNota"), Torravo.CM.frmDevolucaoNota)
        ' Header fields are typed and left in screen order. The empty return number asks for a new
        ' one, and focus ends in the nota number, ready for Nota.
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                           locTela.mskcdFornecedor, CStr(parFornecedor), locTela.txtnrDevolucao, "",
                           locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.mskcdMotivo, CStr(parMotivo), locTela.msknrNota)
        Return locTela
    End Function

    ''' <summary>Types the nota an item comes from (number, series; its date comes up) and the material.</summary>
    Private Shared Sub Nota(parTela As Torravo.CM.frmDevolucaoNota, parMaterial As Integer)
        ' The nota's date is typed back with the text the screen already shows, so leaving it
        ' keeps that date and moves on to the delivery number.
        Cadastros.Preenche(parTela, parTela.msknrNota, "123", parTela.txtnrSerie, "1", parTela.mskdtNota, parTela.mskdtNota.Text, parTela.txtnrDevolucaoEntrega)
        ' Leaving the material is where it is matched against the nota's items. A material the
        ' nota lacks is refused here, before any quantity is typed.
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtqtdeMaterial)
    End Sub

    ''' <summary>Types an item of the nota and the quantity returned; leaving the quantity adds it to the grid.</summary>
    Private Shared Sub Item(parTela As Torravo.CM.frmDevolucaoNota, parMaterial As Integer, parQtde As String)
        Nota(parTela, parMaterial)
        ' Leaving the quantity for the cost field checks it against what the nota bought and adds
        ' the row.
        Cadastros.Digita(parTela, parTela.txtqtdeMaterial, parQtde, parTela.txtvlCustoItem)
    End Sub

    ''' <summary>
    ''' One unit of each of the nota's two materials goes back at the average cost of the moment.
    ''' </summary>
    <Fact>
    Public Sub ReturnsPartOfTwoMaterialsOfANota()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  ' The first material starts with 10 at 2,50. The second has no
                                  ' balance, so the nota alone gives it 2 at 5,00.
                                  Dim locMateriais = locCadastros.Materiais(locAlmox, {10, 2.5D}, {})
                                  Dim locMaterial1 As Integer = locMateriais(0), locMaterial2 As Integer = locMateriais(1)
                                  Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  ' The nota brings 4 × 3,00 of the first (37,00 for 14) and 2 × 5,00 of the second.
                                  NotaCompraTests.GravaNota(locCadastros, locAlmox, locFornecedor, "123", locMaterial1, locMaterial2)

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = AbreDevolucao(locAlmox, locFornecedor, locMotivo)
                                      Item(locTela, locMaterial1, "1")
                                      Item(locTela, locMaterial2, "1")
                                      ' Both items were accepted when their quantities were left,
                                      ' before Grava.
                                      Assert.Empty(locMensagens.Textos)
                                      Telas.Clica(locTela, "Grava")
                                      ' A new storeroom's first return of the year is number 1.
                                      Assert.Equal({"Devolução número 1/" & Today.Year & " gravada."}, locMensagens.Textos)
                                      locTela.Close()
                                  End Using

                                  ' Each leaves at the average cost of the moment, which stays as it was.
                                  Assert.Equal({locMaterial1 & "|1/" & Today.Year & "|123|1|2.6429", locMaterial2 & "|1/" & Today.Year & "|123|1|5"},
                                               Cadastros.Linhas("SELECT cdMaterial, nrDocumento, nrNota, qtdeSaida, vlCustoItem FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 4 ORDER BY cdMaterial", locAlmox))
                                  ' For the first material, 37 / 14 = 2.642857 leaves as 2.6429,
                                  ' so 37 − 2.6429 = 34.3571 is kept as 34.36, and 34.36 / 13
                                  ' gives 2.6431. The second keeps 1 unit at 5.
                                  Assert.Equal({locMaterial1 & "|13|34.36|2.6431", locMaterial2 & "|1|5|5"}, Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

    ''' <summary>
    ''' The item is refused three times, for a material not on the nota, a zero quantity and more
    ''' than was bought. A full return of the first material is then saved and reversed.
    ''' </summary>
    <Fact>
    Public Sub RefusesWhatTheNotaDidNotBringAndReversesAReturn()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMaterial1 As Integer = locCadastros.Material(locUnidade)
                                  Dim locMaterial2 As Integer = locCadastros.Material(locUnidade)
                                  ' This third material is never carried by the nota.
                                  Dim locOutro As Integer = locCadastros.Material(locUnidade)
                                  Dim locFornecedor As Integer = locCadastros.Fornecedor()
                                  Dim locMotivo As Integer = locCadastros.Motivo()
                                  NotaCompraTests.GravaNota(locCadastros, locAlmox, locFornecedor, "123", locMaterial1, locMaterial2)
                                  ' These are the balances right after the nota, which the
                                  ' reversal must restore exactly.
                                  Dim locDepoisDaNota = Cadastros.Saldos(locAlmox)

                                  Using locMensagens As New Mensagens()
                                      Dim locTela = AbreDevolucao(locAlmox, locFornecedor, locMotivo)
                                      ' The header is already typed, so only the nota and the
                                      ' material are needed for the refusal.
                                      Nota(locTela, locOutro)
                                      Assert.Equal("Produto não cadastrado na nota fiscal.", locMensagens.Textos.First())
                                      ' Back in the material, the user types another; then the quantities.
                                      locMensagens.Textos.Clear()
                                      ' The material is typed again and the quantity is left at 0,
                                      ' which fails the non-zero check.
                                      Cadastros.Preenche(locTela, locTela.mskcdMaterial, CStr(locMaterial1), locTela.txtqtdeMaterial, "0", locTela.txtvlCustoItem)
                                      Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", locMensagens.Textos.First())
                                      locMensagens.Textos.Clear()
                                      ' The nota brought 4 units of the first material, so 5 is
                                      ' refused.
                                      Cadastros.Digita(locTela, locTela.txtqtdeMaterial, "5", locTela.txtvlCustoItem)
                                      Assert.Equal("Quantidade devolvida é maior que a comprada.", locMensagens.Textos.First())

                                      ' All four units of the first go back; then the return is reversed.
                                      Cadastros.Digita(locTela, locTela.txtqtdeMaterial, "4", locTela.txtvlCustoItem)
                                      ' The messages are cleared after the quantities, so only
                                      ' Grava's message is compared.
                                      locMensagens.Textos.Clear()
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Equal({"Devolução número 1/" & Today.Year & " gravada."}, locMensagens.Textos)
                                      ' All 4 units left at the cost of 3, so the first material
                                      ' holds nothing and keeps 3 as its average. The second keeps
                                      ' 2 units worth 10.
                                      Assert.Equal({locMaterial1 & "|0|0|3", locMaterial2 & "|2|10|5"}, Cadastros.Saldos(locAlmox))

                                      ' Typing the header again on the same screen, then the saved
                                      ' number, loads that return instead of starting a new one.
                                      Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(locAlmox),
                                                         locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"),
                                                         locTela.mskcdFornecedor, CStr(locFornecedor), locTela.txtnrDevolucao)
                                      ' Typed again, the return is shown and may only be reversed.
                                      Cadastros.Digita(locTela, locTela.txtnrDevolucao, "1/" & Today.Year, locTela.mskdtEmissao)
                                      ' A saved return cannot be changed; only the reversal
                                      ' remains.
                                      Assert.Equal("Nota de devolução já cadastrada. Não é permitida a alteração.", locMensagens.Textos.Last())
                                      locMensagens.Textos.Clear()
                                      ' The dialog is modal, so Clica does not return until the
                                      ' dialog closes. The timer is started before the click and
                                      ' answers the dialog while its message loop runs, and Using
                                      ' stops the timer afterwards.
                                      Using New DadosEstorno("Estorno de teste")
                                          Telas.Clica(locTela, "Estorna")
                                      End Using
                                      ' The reversal finishes without any further message.
                                      Assert.Empty(locMensagens.Textos)
                                      locTela.Close()
                                  End Using
                                  ' The reversal leaves no operation 4 movement in the storeroom.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Movimento WHERE cdAlmoxarifado = @p0 AND cdOperacao = 4", locAlmox)))
                                  ' MovimentoEstorno keeps the reversed movement's operation,
                                  ' quantity and cost.
                                  Assert.Equal({"4|4|3"}, Cadastros.Linhas("SELECT cdOperacao, qtdeSaida, vlCustoItem FROM MovimentoEstorno WHERE cdAlmoxarifado = @p0", locAlmox))
                                  ' Comparing against the snapshot proves the reversal restored
                                  ' quantity, value and average for both materials.
                                  Assert.Equal(locDepoisDaNota, Cadastros.Saldos(locAlmox))
                              End Sub)
    End Sub

End Class
