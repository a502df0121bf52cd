Imports Xunit

''' <summary>
''' Movimentações\Recepção de Bens (frmNotaBens, clrNotaBens): a supplier's invoice of permanent
''' goods typed with its items records the nota (application 'B') and one receipt movement
''' (operation 12) per item, outside any storeroom (storeroom 0).
''' </summary>
Public Class RecepcaoBensTests

    ''' <summary>Opens the screen and types the header: date, management unit, supplier, number, series, issue date.</summary>
    Private Shared Function Abre(parUG As Integer, parFornecedor As Integer) As Torravo.CM.frmNotaBens
        Dim locTela = DirectCast(Telas.Abre("mnuRecepcaoBens"), Torravo.CM.frmNotaBens)
        Cadastros.Preenche(locTela, locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskcdUnidadeGestora, CStr(parUG), locTela.mskNrNFe)
        Cadastros.Preenche(locTela, locTela.mskcdFornecedor, CStr(parFornecedor), locTela.msknrNota, "88", locTela.txtnrSerie, "1", locTela.mskcdCFOP)
        Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.tabAbas)
        Return locTela
    End Function

    ''' <summary>The management unit of a new storeroom (Cadastros.Almoxarifado).</summary>
    Friend Shared Function UG(parCadastros As Cadastros) As Integer
        Return CInt(Telas.Valor("SELECT cdUnidadeGestora FROM Almoxarifado WHERE cdAlmoxarifado = @p0", parCadastros.Almoxarifado()))
    End Function

    ''' <summary>
    ''' Types an item (material, quantity, unit price, and the IPI percentage and discount mark when
    ''' given) into a receipt screen of goods or works and leaves its last field, which adds it to the grid.
    ''' </summary>
    Private Shared Sub Item(parTela As Object, parMaterial As Integer, parQtde As String, parPreco As String, Optional parIPI As String = Nothing, Optional parDesconto As Boolean = False)
        Cadastros.Digita(parTela, parTela.mskcdMaterial, CStr(parMaterial), parTela.txtsgUnidade)
        Cadastros.Preenche(parTela, parTela.txtqtdeMaterial, parQtde, parTela.txtvlPrecoUnitario, parPreco, parTela.txtPerIPI)
        If parIPI IsNot Nothing Then Cadastros.Digita(parTela, parTela.txtPerIPI, parIPI, parTela.chkinDesconto)
        parTela.ActiveControl = parTela.chkinDesconto
        If parDesconto Then parTela.chkinDesconto.Value = 1
        Programa.ProcessaEventos()
        parTela.ActiveControl = parTela.trgMaterial
        Programa.ProcessaEventos()
    End Sub

    ''' <summary>
    ''' Records, through a receipt screen of goods or works (parAbre: opened with its header typed
    ''' for the supplier given), two materials of parTipo (4 × 300,00 and 2 × 500,00; no discount,
    ''' freight nor expenses; with parComIPI the first at 0,5% IPI: the screen computes 6,00) without a
    ''' message, and reads back the nota (parNota, of application parAplicacao: 2200,00, or 2206,00)
    ''' and one receipt movement (operation parOperacao) per item, both outside any storeroom
    ''' (storeroom 0); with the IPI, the first item's cost takes its share (300 + 300 / 1200 × 6).
    ''' </summary>
    Friend Shared Sub Recebe(parCadastros As Cadastros, parMensagens As Mensagens, parTipo As Integer, parNota As String, parAplicacao As String, parOperacao As Integer, parAbre As Func(Of Integer, Object),
                             Optional parComIPI As Boolean = False)
        Dim locUnidade As Integer = parCadastros.Unidade()
        Dim locMaterial1 As Integer = parCadastros.Material(locUnidade, parTipo)
        Dim locMaterial2 As Integer = parCadastros.Material(locUnidade, parTipo)
        Dim locFornecedor As Integer = parCadastros.Fornecedor()
        Dim locTela = parAbre(locFornecedor)
        Item(locTela, locMaterial1, "4", "300,00", If(parComIPI, "0,5", Nothing))
        Item(locTela, locMaterial2, "2", "500,00")
        ' Each line: code, name, unit, commitment, quantity, unit price, total, IPI %, discount.
        Assert.Equal({locMaterial1 & "|Material de teste " & locMaterial1 & "|UT||4,0000|300,0000|1200,00|" & If(parComIPI, "0,50", "0,00") & "|N",
                      locMaterial2 & "|Material de teste " & locMaterial2 & "|UT||2,0000|500,0000|1000,00|0,00|N"}, Telas.Celulas(Telas.Grade(locTela, "trgMaterial", False)))
        ' The totals' tab: the IPI computed, no discount, freight nor expenses.
        Dim locIPI As String = If(parComIPI, "6,00", "0,00")
        Assert.Equal(locIPI, locTela.txtvlIPI.Text)
        For Each locCampo In {locTela.txtvlDesconto, locTela.txtvlIPI, locTela.txtvlFrete, locTela.txtvlDespesa}
            Cadastros.Digita(locTela, locCampo, If(locCampo Is locTela.txtvlIPI, locIPI, "0"), locTela.txtvlTotalNota)
        Next
        Assert.Equal(If(parComIPI, "2206,00", "2200,00"), locTela.txtvlTotalNota.Text)
        Telas.Clica(locTela, "Grava")
        Assert.Empty(parMensagens.Textos)
        locTela.Close()

        Assert.Equal({"0|" & parNota & "|" & parAplicacao & "|" & If(parComIPI, "2206", "2200")}, Cadastros.Linhas("SELECT cdAlmoxarifado, nrNota, inAplicacao, vlTotalNota FROM NotaFiscal WHERE cdFornecedor = @p0", locFornecedor))
        Assert.Equal({locMaterial1 & "|0|" & parOperacao & "|4|" & If(parComIPI, "301.5", "300"), locMaterial2 & "|0|" & parOperacao & "|2|500"},
                     Cadastros.Linhas("SELECT cdMaterial, cdAlmoxarifado, cdOperacao, qtdeEntrada, vlCustoItem FROM Movimento WHERE cdFornecedor = @p0 ORDER BY cdMaterial", locFornecedor))
    End Sub

    ''' <summary>
    ''' The refusals of a receipt screen of goods or works (parAbre, for the supplier given): an
    ''' unknown supplier, a consumption material (parRecusa: the screen's message) and a zero
    ''' quantity of a material of its type (parTipo); no nota is recorded.
    ''' </summary>
    Friend Shared Sub Recusa(parCadastros As Cadastros, parMensagens As Mensagens, parTipo As Integer, parRecusa As String, parAbre As Func(Of Integer, Object))
        Dim locUnidade As Integer = parCadastros.Unidade()
        Dim locProprio As Integer = parCadastros.Material(locUnidade, parTipo)
        Dim locConsumo As Integer = parCadastros.Material(locUnidade)
        Dim locFornecedor As Integer = parCadastros.Fornecedor()
        parAbre(locFornecedor + 1).Close()
        Assert.Equal("Fornecedor não cadastrado.", parMensagens.Textos.First())
        parMensagens.Textos.Clear()
        Dim locTela = parAbre(locFornecedor)
        Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locConsumo), locTela.txtsgUnidade)
        Assert.Equal(parRecusa, parMensagens.Textos.First())
        parMensagens.Textos.Clear()
        Cadastros.Digita(locTela, locTela.mskcdMaterial, CStr(locProprio), locTela.txtsgUnidade)
        Cadastros.Digita(locTela, locTela.txtqtdeMaterial, "0", locTela.txtvlPrecoUnitario)
        Assert.Equal("O campo ""Quantidade:"" deve ser preenchido com um valor numérico diferente de zero.", parMensagens.Textos.First())
        locTela.Close()
        Assert.Equal(0, CInt(Telas.Valor("SELECT COUNT(*) FROM NotaFiscal WHERE cdFornecedor = @p0", locFornecedor)))
    End Sub

    ''' <summary>
    ''' The totals of a receipt screen of goods or works (parAbre, for the supplier given) with two
    ''' materials of parTipo (4 × 300,00 marked for discount and 2 × 500,00: a discount base of
    ''' 1200,00): a typed product total within the rounding tolerance keeps its rounding, and a
    ''' discount above the base but below the product total is refused.
    ''' </summary>
    Friend Shared Sub Totais(parCadastros As Cadastros, parMensagens As Mensagens, parTipo As Integer, parAbre As Func(Of Integer, Object))
        parCadastros.Parametro("vlArredondamentoNota", "0,05")
        Dim locUnidade As Integer = parCadastros.Unidade()
        Dim locMaterial1 As Integer = parCadastros.Material(locUnidade, parTipo)
        Dim locMaterial2 As Integer = parCadastros.Material(locUnidade, parTipo)
        Dim locTela = parAbre(parCadastros.Fornecedor())
        Try
            Item(locTela, locMaterial1, "4", "300,00", parDesconto:=True)
            Item(locTela, locMaterial2, "2", "500,00")
            Assert.Equal("1200,00", locTela.txtvlBaseDesconto.Text)
            Cadastros.Digita(locTela, locTela.txtvlTotalProduto, "2200,02", locTela.txtvlDesconto)
            Assert.Empty(parMensagens.Textos)
            Assert.Equal("2200,02", locTela.txtvlTotalNota.Text)
            Assert.Equal("0,02", locTela.txtVlArredondamentoNota.Text)
            Cadastros.Digita(locTela, locTela.txtvlDesconto, "1500,00", locTela.txtvlIPI)
            Assert.Equal({"O desconto não pode ser maior que a base do desconto."}, parMensagens.Textos)
        Finally
            locTela.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AcceptsAFractionalIPIWithItsShareOfTheCost()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locUG As Integer = UG(locCadastros)
                                      Recebe(locCadastros, locMensagens, 2, "88", "B", 12, Function(f) Abre(locUG, f), True)
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesADiscountAboveItsBaseAndKeepsTheRoundingOfTheProductTotal()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locUG As Integer = UG(locCadastros)
                                      Totais(locCadastros, locMensagens, 2, Function(f) Abre(locUG, f))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub LeavesAnEmptyMaterialCodeWithoutAnError()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locUG As Integer = UG(locCadastros)
                                      Dim locTela = Abre(locUG, locCadastros.Fornecedor())
                                      Try
                                          Cadastros.Digita(locTela, locTela.mskcdMaterial, "", locTela.txtsgUnidade)
                                          Assert.Empty(locMensagens.Textos)
                                      Finally
                                          locTela.Close()
                                      End Try
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>
    ''' Two orders of a material of parTipo (3 units each) recorded in the management unit parUG by the
    ''' order screen of goods or works; the second served in full by a receipt (parAbre, for the supplier
    ''' given) typed against it. On another receipt the first order is listed in the order grid, and
    ''' the second is then refused as already served.
    ''' </summary>
    Friend Shared Sub RecusaPedidoAtendido(parCadastros As Cadastros, parTipo As Integer, parUG As Integer, parAbre As Func(Of Integer, Object))
        Dim locMaterial As Integer = parCadastros.Material(parCadastros.Unidade(), parTipo)
        Dim locOrgao As Integer = parCadastros.Orgao()
        Dim locPedidos = {PedidoTests.GravaPedidoBensObras(parTipo, parUG, locOrgao, {locMaterial}), PedidoTests.GravaPedidoBensObras(parTipo, parUG, locOrgao, {locMaterial})}
        Try
            Using locMensagens As New Mensagens()
                ' The order typed with its box "carrega itens" unticked; its item is typed on the items' tab, at 300,00.
                Dim locTela = parAbre(parCadastros.Fornecedor())
                locTela.chkCarregaItens.Value = 0
                Cadastros.Digita(locTela, locTela.txtnrPedido, locPedidos(1), locTela.mskdtEmissao)
                Cadastros.Digita(locTela, locTela.txtnrPedido, "", locTela.mskdtEmissao)
                Item(locTela, locMaterial, "3", "300,00")
                For Each locCampo In {locTela.txtvlDesconto, locTela.txtvlIPI, locTela.txtvlFrete, locTela.txtvlDespesa}
                    Cadastros.Digita(locTela, locCampo, "0", locTela.txtvlTotalNota)
                Next
                Telas.Clica(locTela, "Grava")
                locTela.Close()
                Assert.Empty(locMensagens.Textos)
                Assert.Equal({"3|3"}, Cadastros.Linhas("SELECT qtdePedida, qtdeRecebida FROM ItemPedido WHERE cdAlmoxarifado = 0 AND nrPedido = @p0", locPedidos(1)))

                locTela = parAbre(parCadastros.Fornecedor())
                Try
                    Cadastros.Digita(locTela, locTela.txtnrPedido, locPedidos(0), locTela.mskdtEmissao)
                    Assert.Empty(locMensagens.Textos)
                    Assert.Equal(1, locTela.trgPedido.Rows)
                    Cadastros.Digita(locTela, locTela.txtnrPedido, locPedidos(1), locTela.mskdtEmissao)
                    Assert.Equal({"Pedido já atendido. Não pode ser reutilizado."}, locMensagens.Textos)
                Finally
                    locTela.Close()
                End Try
            End Using
        Finally
            ' These orders are not a storeroom's: they go by their number.
            SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Pedido WHERE cdAlmoxarifado = 0 AND nrPedido IN (@p0, @p1)", locPedidos(0), locPedidos(1))
        End Try
    End Sub

    <Fact>
    Public Sub RefusesAnOrderAlreadyServedAfterAnotherOrder()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locUG As Integer = UG(locCadastros)
                                  RecusaPedidoAtendido(locCadastros, 2, locUG, Function(f) Abre(locUG, f))
                              End Sub)
    End Sub

    <Fact>
    Public Sub RecordsTheReceiptOfTwoGoods()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locUG As Integer = UG(locCadastros)
                                      Recebe(locCadastros, locMensagens, 2, "88", "B", 12, Function(f) Abre(locUG, f))
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnUnknownSupplierAConsumptionMaterialAndAZeroQuantity()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      Dim locUG As Integer = UG(locCadastros)
                                      Recusa(locCadastros, locMensagens, 2, "Produto não cadastrado ou não é Bem Patrimonial.", Function(f) Abre(locUG, f))
                                  End Using
                              End Sub)
    End Sub

End Class
