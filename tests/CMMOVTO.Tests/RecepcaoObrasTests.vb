Imports Xunit

''' <summary>
''' Movimentações\Recepção de Obras (frmNotaObras, clrNotaObras): a supplier's invoice of works and
''' services typed with its items records the nota (application 'O') and one receipt movement
''' (operation 13) per item, outside any storeroom (storeroom 0).
''' </summary>
Public Class RecepcaoObrasTests

    ''' <summary>Opens the screen and types the header: supplier, date, number, series, issue date.</summary>
    Private Shared Function Abre(parFornecedor As Integer) As Torravo.CM.frmNotaObras
        ' DirectCast throws InvalidCastException if the opened screen is not a frmNotaObras, so
        ' the early-bound fields used below are reached only on the right screen.
        Dim locTela = DirectCast(Telas.Abre("mnuRecepcaoObras"), Torravo.CM.frmNotaObras)
        ' The supplier comes from the caller, so each shared helper in RecepcaoBensTests can open
        ' the screen with the supplier it registered; the movement date is today's, typed in the
        ' dd/MM/yyyy form of the masks.
        Cadastros.Preenche(locTela, locTela.mskcdFornecedor, CStr(parFornecedor), locTela.mskdtMovimento, Today.ToString("dd/MM/yyyy"), locTela.mskNrNFSe)
        ' The nota number "99" is fixed here and is also passed to RecepcaoBensTests.Recebe below,
        ' so the two values must change together.
        Cadastros.Preenche(locTela, locTela.msknrNota, "99", locTela.txtnrSerie, "1", locTela.mskcdCFOP)
        ' The issue date is typed last, and the returned screen is left for the shared helpers to
        ' type the items into.
        Cadastros.Digita(locTela, locTela.mskdtEmissao, Today.ToString("dd/MM/yyyy"), locTela.tabAbas)
        Return locTela
    End Function

    ''' <summary>
    ''' 3 is the material type RequisicaoTests also pairs with application "O" for works. "O" and 13
    ''' are the nota's application and the receipt operation that Recebe checks.
    ''' </summary>
    <Fact>
    Public Sub RecordsTheReceiptOfTwoWorksItems()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      RecepcaoBensTests.Recebe(locCadastros, locMensagens, 3, "99", "O", 13, AddressOf Abre)
                                  End Using
                              End Sub)
    End Sub

    ''' <summary>
    ''' The extra True is the only difference from the test above, and it makes Recebe type a
    ''' fractional IPI.
    ''' </summary>
    <Fact>
    Public Sub AcceptsAFractionalIPIWithItsShareOfTheCost()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      RecepcaoBensTests.Recebe(locCadastros, locMensagens, 3, "99", "O", 13, AddressOf Abre, True)
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesADiscountAboveItsBaseAndKeepsTheRoundingOfTheProductTotal()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      RecepcaoBensTests.Totais(locCadastros, locMensagens, 3, AddressOf Abre)
                                  End Using
                              End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAnOrderAlreadyServedAfterAnotherOrder()
        Programa.ComCadastros(Sub(locCadastros)
                                  RecepcaoBensTests.RecusaPedidoAtendido(locCadastros, 3, RecepcaoBensTests.UG(locCadastros), AddressOf Abre)
                              End Sub)
    End Sub

    ''' <summary>
    ''' The expected refusal names Obras e Serviços because this screen takes only products of that
    ''' type.
    ''' </summary>
    <Fact>
    Public Sub RefusesAnUnknownSupplierAConsumptionMaterialAndAZeroQuantity()
        Programa.ComCadastros(Sub(locCadastros)
                                  Using locMensagens As New Mensagens()
                                      RecepcaoBensTests.Recusa(locCadastros, locMensagens, 3, "Produto não cadastrado ou não é Obras e Serviços.", AddressOf Abre)
                                  End Using
                              End Sub)
    End Sub

End Class
