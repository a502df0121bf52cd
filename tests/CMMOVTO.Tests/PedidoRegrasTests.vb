Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules of Pedido de Compra de Material de Consumo (frmPedido, clrPedido): the refusals of
''' the number and of an item, and a recorded order loaded again by its number and altered.
''' </summary>
Public Class PedidoRegrasTests

    ''' <summary>
    ''' A number of another year than the date's is refused, a code no material has and a zero
    ''' quantity too; with no item Grava records nothing.
    ''' </summary>
    <Fact>
    Public Sub RefusesAnotherYearsNumberAnUnknownMaterialAndAZeroQuantity()
        ' Everything runs inside ComCadastros on the program's UI thread, with a new Cadastros
        ' whose rows are removed once the lambda returns.
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMaterial As Integer = locCadastros.Material(locUnidade)
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  ' The screen's messages collect in locMensagens.Textos, and each
                                  ' question the screen asks gets the answer DialogResult.No.
                                  Using locMensagens As New Mensagens(DialogResult.No)
                                      Dim locTela = PedidoTests.AbrePedido(locAlmox)
                                      ' locRecusa clears the collected texts before typing, so
                                      ' Single() fails the test unless the typed value raises
                                      ' exactly one message, and it returns that message.
                                      Dim locRecusa = Function(parCampo As Control, parTexto As String, parProximo As Control) As String
                                                          locMensagens.Textos.Clear()
                                                          Cadastros.Digita(locTela, parCampo, parTexto, parProximo)
                                                          Return locMensagens.Textos.Single()
                                                      End Function
                                      ' AbrePedido typed today's date, so a number such as "5/"
                                      ' followed by last year has a year that differs from the
                                      ' date's and is refused.
                                      Assert.Equal("Ano do campo Número do Pedido deve ser igual ao ano da Data da Emissão.", locRecusa(locTela.txtnrPedido, "5/" & (Today.Year - 1), locTela.txtnrRequisicao))
                                      ' The number is left blank (a new order) and the órgão is
                                      ' typed, which moves the focus to the material field.
                                      Cadastros.Preenche(locTela, locTela.txtnrPedido, "", locTela.mskcdLocalReduzido, CStr(locOrgao), locTela.mskcdMaterial)
                                      Assert.Equal("Material não cadastrado.", locRecusa(locTela.mskcdMaterial, "1234567", locTela.txtqtdePedida))
                                      ' A registered material is typed before the zero quantity so
                                      ' that the quantity's refusal is the only message collected.
                                      Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locMaterial), locTela.txtqtdePedida)
                                      Assert.Equal("O campo ""Quantidade Pedida:"" deve ser preenchido com um valor numérico diferente de zero.", locRecusa(locTela.txtqtdePedida, "0", locTela.mskcdLocalReduzido))
                                      ' None of the refused entries reached the items grid.
                                      Assert.Equal(0, locTela.trgMaterial.Rows)
                                      ' Texts from the refusals are cleared so that only Grava's
                                      ' messages are checked; Contains still passes if other texts
                                      ' appear alongside "Produto não digitado.".
                                      locMensagens.Textos.Clear()
                                      Telas.Clica(locTela, "Grava")
                                      Assert.Contains("Produto não digitado.", locMensagens.Textos)
                                      locTela.Close()
                                  End Using
                                  ' Checked after the screen is closed: no Pedido row exists for
                                  ' this storeroom, so neither the refusals nor Grava wrote an
                                  ' order.
                                  Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM Pedido WHERE cdAlmoxarifado = @p0", locAlmox)))
                              End Sub)
    End Sub

    ''' <summary>
    ''' The order's number typed again loads it (after the screen asks whether to alter it): a
    ''' material typed again for its órgão takes the new quantity in place, and Grava rewrites the
    ''' order's term and items.
    ''' </summary>
    <Fact>
    Public Sub AltersARecordedOrder()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  ' GravaPedido records these two materials for the órgão at
                                  ' quantities 3 and 4 and returns the number as N/AAAA.
                                  Dim locMateriais = {locCadastros.Material(locUnidade), locCadastros.Material(locUnidade)}
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locNumero As String = PedidoTests.GravaPedido(locAlmox, locOrgao, locMateriais)

                                  ' Yes answers "Deseja Alterar?", so the recorded order is loaded
                                  ' instead of being refused.
                                  Using locMensagens As New Mensagens(DialogResult.Yes)
                                      Dim locTela = PedidoTests.AbrePedido(locAlmox)
                                      ' Only the part before "/" is typed, so a number "12/"
                                      ' followed by the year is typed as "12".
                                      Cadastros.Digita(locTela, locTela.txtnrPedido, locNumero.Split("/"c)(0), locTela.txtnrRequisicao)
                                      Assert.Equal({"Pedido já cadastrado! Deseja Alterar? "}, locMensagens.Textos)
                                      ' Both recorded items were loaded into the grid.
                                      Assert.Equal(2, locTela.trgMaterial.Rows)
                                      ' The term becomes "10 dias", and the first material is
                                      ' typed again for the same órgão at 7, which replaces its
                                      ' quantity of 3 rather than adding a third line.
                                      Cadastros.Preenche(locTela, locTela.txtnrRequisicao, "", locTela.txtDsPrazo, "10 dias", locTela.txtDsGarantia, "",
                                                         locTela.mskcdLocalReduzido, CStr(locOrgao), locTela.mskcdMaterial, CStr(locMateriais(0)),
                                                         locTela.txtqtdePedida, "7", locTela.mskcdLocalReduzido)
                                      Telas.Clica(locTela, "Grava")
                                      locTela.Close()
                                  End Using

                                  ' The order keeps its application C and takes the new term.
                                  Assert.Equal("10 dias|C", Cadastros.Linhas("SELECT dsPrazo, inAplicacao FROM Pedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1", locAlmox, locNumero).Single())
                                  ' The first material now has 7 and the second keeps its 4; both
                                  ' items are still for the same órgão.
                                  Assert.Equal({locMateriais(0) & "|7|" & locOrgao, locMateriais(1) & "|4|" & locOrgao},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdePedida, cdLocalReduzido FROM ItemPedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1 ORDER BY cdMaterial", locAlmox, locNumero))
                              End Sub)
    End Sub

End Class
