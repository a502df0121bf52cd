Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Movimento\Pedido de Compra (frmPedido, frmPedidoBens, frmPedidoObras): two materials typed in
''' for an órgão are ordered; the order (Pedido, of the storeroom for consumption materials, of the
''' management unit's orders for goods and works) and its items (ItemPedido) are read back.
''' </summary>
Public Class PedidoTests

    ''' <summary>The number the screen's message gives ("Pedido gravado sob número N/AAAA.").</summary>
    Private Shared Function Numero(parMensagens As Mensagens) As String
        Dim locTexto As String = parMensagens.Textos.Single()
        Assert.StartsWith("Pedido gravado sob número ", locTexto)
        Return locTexto.Substring("Pedido gravado sob número ".Length).TrimEnd("."c)
    End Function

    ''' <summary>Opens the consumption materials' order screen and types the storeroom and today's date.</summary>
    Friend Shared Function AbrePedido(parAlmox As Integer) As Torravo.CM.frmPedido
        Dim locTela = DirectCast(Telas.Abre("mnuPedMaterial"), Torravo.CM.frmPedido)
        Cadastros.Preenche(locTela, locTela.mskcdAlmoxarifado, CStr(parAlmox), locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.txtnrPedido)
        Return locTela
    End Function

    ''' <summary>Records, through the screen, a new order of the storeroom with the items parDigita types (the number left blank); gives its number.</summary>
    Private Shared Function Grava(parAlmox As Integer, parDigita As Action(Of Torravo.CM.frmPedido)) As String
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela = AbrePedido(parAlmox)
            parDigita(locTela)
            Telas.Clica(locTela, "Grava")
            Dim locNumero As String = Numero(locMensagens)
            locTela.Close()
            Return locNumero
        End Using
    End Function

    ''' <summary>Records, through the screen, an order of the storeroom's materials for the órgão (3, 4 ... of each, a new number); gives its number.</summary>
    Friend Shared Function GravaPedido(parAlmox As Integer, parOrgao As Integer, parMateriais As Integer()) As String
        Return Grava(parAlmox, Sub(locTela)
                                   Cadastros.Digita(locTela, locTela.txtnrPedido, "", locTela.mskcdLocalReduzido)
                                   For i As Integer = 0 To parMateriais.Length - 1
                                       Cadastros.Preenche(locTela, locTela.mskcdLocalReduzido, CStr(parOrgao),
                                                          locTela.mskcdMaterial, CStr(parMateriais(i)), locTela.txtqtdePedida, CStr(3 + i),
                                                          locTela.mskcdLocalReduzido)
                                   Next
                               End Sub)
    End Function

    ''' <summary>Records, through the screen, an order of what the storeroom's requisition has pending, brought in by its number (a new number); gives its number.</summary>
    Friend Shared Function GravaPedidoDaRequisicao(parAlmox As Integer, parRequisicao As String) As String
        Return Grava(parAlmox, Sub(locTela) Cadastros.Preenche(locTela, locTela.txtnrPedido, "", locTela.txtnrRequisicao, parRequisicao, locTela.txtDsPrazo))
    End Function

    ''' <summary>
    ''' Records, through the order screen of goods (parTipo 2) or of works and services (3), an order of
    ''' the materials for the órgão in the management unit (3, 4 ... of each, a new number); gives its number.
    ''' </summary>
    Friend Shared Function GravaPedidoBensObras(parTipo As Integer, parUG As Integer, parOrgao As Integer, parMateriais As Integer()) As String
        Using locMensagens As New Mensagens(DialogResult.No)
            Dim locTela As Object = Telas.Abre(If(parTipo = 2, "mnuPedBens", "mnuPedObras"))
            Cadastros.Preenche(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.txtnrPedido, "",
                               locTela.mskcdUnidadeGestora, CStr(parUG), locTela.mskcdLocalReduzido)
            For i As Integer = 0 To parMateriais.Length - 1
                Cadastros.Preenche(locTela, locTela.mskcdLocalReduzido, CStr(parOrgao),
                                   locTela.mskcdMaterial, CStr(parMateriais(i)), locTela.txtqtdePedida, CStr(3 + i),
                                   locTela.mskcdLocalReduzido)
            Next
            Telas.Clica(locTela, "Grava")
            Dim locNumero As String = Numero(locMensagens)
            locTela.Close()
            Return locNumero
        End Using
    End Function

    <Fact>
    Public Sub RecordsAnOrderOfConsumptionMaterials()
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMateriais = {locCadastros.Material(locUnidade), locCadastros.Material(locUnidade)}
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locNumero As String = GravaPedido(locAlmox, locOrgao, locMateriais)

                                  Assert.Equal("C|" & Today.ToString("dd/MM/yyyy"), Cadastros.Linhas("SELECT inAplicacao, dtPedido FROM Pedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1", locAlmox, locNumero).Single())
                                  Assert.Equal({locMateriais(0) & "|3|" & locOrgao, locMateriais(1) & "|4|" & locOrgao},
                                               Cadastros.Linhas("SELECT cdMaterial, qtdePedida, cdLocalReduzido FROM ItemPedido WHERE cdAlmoxarifado = @p0 AND nrPedido = @p1 ORDER BY cdMaterial", locAlmox, locNumero))
                              End Sub)
    End Sub

    ''' <summary>Orders of goods (Bens Patrimoniais) and of works and services (Obras e Serviços), in a management unit.</summary>
    <Theory>
    <InlineData(2, "B")>
    <InlineData(3, "O")>
    Public Sub RecordsAnOrderOfGoodsOrWorks(parTipo As Integer, parAplicacao As String)
        Programa.ComCadastros(Sub(locCadastros)
                                  Dim locAlmox As Integer = locCadastros.Almoxarifado()
                                  Dim locUG As Integer = CInt(Telas.Valor("SELECT cdUnidadeGestora FROM Almoxarifado WHERE cdAlmoxarifado = @p0", locAlmox))
                                  Dim locUnidade As Integer = locCadastros.Unidade()
                                  Dim locMateriais = {locCadastros.Material(locUnidade, parTipo), locCadastros.Material(locUnidade, parTipo)}
                                  Dim locOrgao As Integer = locCadastros.Orgao()
                                  Dim locNumero As String = Nothing
                                  Try
                                      locNumero = GravaPedidoBensObras(parTipo, locUG, locOrgao, locMateriais)

                                      Assert.Equal(parAplicacao & "|" & Today.ToString("dd/MM/yyyy"), Cadastros.Linhas("SELECT inAplicacao, dtPedido FROM Pedido WHERE nrPedido = @p0 AND inAplicacao = @p1", locNumero, parAplicacao).Single())
                                      Assert.Equal({locMateriais(0) & "|3|" & locOrgao, locMateriais(1) & "|4|" & locOrgao},
                                                   Cadastros.Linhas("SELECT cdMaterial, qtdePedida, cdLocalReduzido FROM ItemPedido WHERE nrPedido = @p0 ORDER BY cdMaterial", locNumero))
                                  Finally
                                      ' These orders are not a storeroom's: they go by their number.
                                      If locNumero IsNot Nothing Then SULibrary.modSUSQL.supExecutaParametros("DELETE FROM Pedido WHERE nrPedido = @p0 AND inAplicacao = @p1", locNumero, parAplicacao)
                                  End Try
                              End Sub)
    End Sub

End Class
